// Stand-in for the maker's library it.seneca.types: the message ids and the worker form interface.
namespace it.seneca.types
{
    public enum MessageID
    {
        ERROR_UPDATE_INCOMPATIBLE, ERROR_UPDATE_SKIP, ERROR_UPDATE_NO_CONNECTION, ERROR_UPDATE_GENERAL,
        ERROR_UPDATE_COMPLETE, ERROR_UPDATE_CANCEL, MESSAGE_UPDATE_ASK_UPDATE, MESSAGE_UPDATE_REBOOT,
        MESSAGE_UPDATE_RESET_DEVICE, MESSAGE_UPDATE_RUNNING, MESSAGE_UPDATE_SENDING, MESSAGE_UPDATE_DONE,
        MESSAGE_MODEL_CONNECTION, MESSAGE_MODEL_DONE, MESSAGE_MODEL_READING_REGISTERS, MESSAGE_MODEL_SENDING_REGISTERS,
        MESSAGE_WEB_UPDATER_CHECK, MESSAGE_WEB_UPDATER_CHECK_VERSION, MESSAGE_WEB_UPDATER_CHECK_DONE, ERROR_WEB_UPDATER_CHECK,
        MESSAGE_WEB_UPDATER_CANCEL, MESSAGE_WEB_UPDATER_UNZIP, ERROR_WEB_UPDATER_UNZIP, MESSAGE_WEB_UPDATER_UNZIP_DONE,
        ERROR_WEB_UPDATER_UNZIP_DONE
    }

    public enum MessageType { Error, Information, Question }

    public enum MessageResult { Yes, No, Cancel }

    public interface IWorkerForm
    {
        void HideForm();
        void ShowForm();
        MessageResult ShowMessage(MessageType Type, MessageID ID, string Message);
        void Update(int Percent, MessageID ID, string Message);
    }
}
