# Stand-in for the converter on RS485: a Modbus RTU slave (address 1) on a pty linked as PORT.
# Usage: python3 device.py PORT DUMPFILE [ADDR=VALUE ...]; dumps the registers as JSON after every write.
# ADDR=- is a register this device lacks: a request that touches it gets exception 2 (illegal address).
import json, os, select, signal, struct, sys, tty

port, dump = sys.argv[1], sys.argv[2]
args = [x.split('=') for x in sys.argv[3:]]
regs = {int(a, 0): int(v, 0) & 0xFFFF for a, v in args if v != '-'}
absent = {int(a, 0) for a, v in args if v == '-'}


def crc(b):
    c = 0xFFFF
    for x in b:
        c ^= x
        for _ in range(8):
            c = (c >> 1) ^ 0xA001 if c & 1 else c >> 1
    return struct.pack('<H', c)


def save():
    tmp = dump + '.tmp'
    with open(tmp, 'w') as f:
        json.dump({str(a): regs[a] for a in sorted(regs)}, f)
    os.replace(tmp, dump)


def answer(f):
    fc = f[1]
    if fc == 3 or fc == 16:
        a, n = struct.unpack('>HH', f[2:6])
        if not 1 <= n <= 125 or a + n > 65536 or fc == 16 and f[6] != 2 * n:
            return bytes([1, fc | 0x80, 3])
        if absent & set(range(a, a + n)):
            return bytes([1, fc | 0x80, 2])
        if fc == 3:
            return bytes([1, 3, 2 * n]) + b''.join(struct.pack('>H', regs.get(a + i, 0)) for i in range(n))
        for i in range(n):
            regs[a + i] = struct.unpack('>H', f[7 + 2 * i:9 + 2 * i])[0]
        save()
        return f[:6]
    if fc == 6:
        a, v = struct.unpack('>HH', f[2:6])
        if a in absent:
            return bytes([1, fc | 0x80, 2])
        regs[a] = v
        save()
        return f[:6]
    return bytes([1, fc | 0x80, 1])


def length(b):
    if len(b) < 2:
        return None
    if b[1] in (3, 6):
        return 8
    if b[1] == 16:
        return 9 + b[6] if len(b) > 6 else None
    return None


def stop(*_):
    if os.path.islink(port):
        os.unlink(port)
    sys.exit(0)


master, slave = os.openpty()
tty.setraw(slave)
tmp = port + '.new'
if os.path.lexists(tmp):
    os.unlink(tmp)
os.symlink(os.ttyname(slave), tmp)
os.replace(tmp, port)
signal.signal(signal.SIGTERM, stop)
signal.signal(signal.SIGINT, stop)
save()
print('ready', flush=True)
buf = b''
while True:
    gap = not select.select([master], [], [], 0.05 if buf else None)[0]
    if not gap:
        buf += os.read(master, 512)
    n = length(buf)
    if not gap and (n is None or len(buf) < n):
        continue
    f, buf = (buf, b'') if n is None or len(buf) < n else (buf[:n], buf[n:])
    if len(f) >= 4 and f[0] == 1 and crc(f[:-2]) == f[-2:]:
        r = answer(f)
        os.write(master, r + crc(r))
