# Stand-in for the GSM/CDMA modem that the SMS helpers (034 normemex, 037 brilaviksspp) drive on a serial
# port: a pseudo-terminal that answers their AT commands (echo on, like a modem). It keeps what it is sent
# in <dir>/sent.jsonl ({"mode", "number", "text", "pdu"}) and serves the messages it is given in
# <dir>/inbox.jsonl ({"sender", "text"}, one a line) as received SMS, to AT+CMGL (PDU or text mode) and
# AT$$READMTH (CDMA), deleting them on AT+CMGD and on reading in CDMA mode.
# Usage: modem.py <dir> <link>...   (each link is a path, e.g. out/COM3, made to point at the pty)
import json, os, select, sys, time, tty

GSM = ("@£$¥èéùìòÇ\nØø\rÅåΔ_ΦΓΛΩΠΨΣΘΞ\x1bÆæßÉ !\"#¤%&'()*+,-./0123456789:;<=>?"
       "¡ABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÑÜ§¿abcdefghijklmnopqrstuvwxyzäöñüà")
GSM_EXT = {0x0A: '\f', 0x14: '^', 0x28: '{', 0x29: '}', 0x2F: '\\', 0x3C: '[', 0x3D: '~', 0x3E: ']', 0x40: '|', 0x65: '€'}

state = sys.argv[1]
sent_path, inbox_path = os.path.join(state, 'sent.jsonl'), os.path.join(state, 'inbox.jsonl')


def swapped(digits):
    digits += 'F' * (len(digits) % 2)
    return ''.join(digits[i + 1] + digits[i] for i in range(0, len(digits), 2))


def unpack7(octets, count):
    bits = int.from_bytes(octets, 'little')
    codes = [(bits >> (7 * i)) & 0x7F for i in range(count)]
    text, esc = '', False
    for c in codes:
        if esc:
            text, esc = text + GSM_EXT.get(c, '?'), False
        elif c == 0x1B:
            esc = True
        else:
            text += GSM[c]
    return text


def pack7(text):
    codes = []
    for ch in text:
        if ch in GSM:
            codes.append(GSM.index(ch))
        else:
            codes += [0x1B, next(k for k, v in GSM_EXT.items() if v == ch)]
    bits = sum(c << (7 * i) for i, c in enumerate(codes))
    return len(codes), bits.to_bytes((len(codes) * 7 + 7) // 8, 'little')


def decode_submit(pdu):
    """An SMS-SUBMIT PDU -> (number, text)."""
    b = bytes.fromhex(pdu)
    i = 1 + b[0]
    first = b[i]
    digits = b[i + 2]
    number = swapped(b[i + 4:i + 4 + (digits + 1) // 2].hex().upper())[:digits]
    if b[i + 3] == 0x91:
        number = '+' + number
    i += 4 + (digits + 1) // 2
    dcs = b[i + 1]
    i += 2 + {0: 0, 2: 1, 1: 7, 3: 7}[(first >> 3) & 3]
    udl, ud = b[i], b[i + 1:]
    return number, (ud[:udl].decode('utf-16-be') if dcs & 0x0C == 0x08 else unpack7(ud, udl))


def encode_deliver(sender, text):
    """(sender, text) -> an SMS-DELIVER PDU, 7-bit when every character is in the GSM alphabet, else UCS2."""
    digits = sender.lstrip('+')
    head = '0791' + swapped('15555550000') + '04'
    head += '%02X%s%s00' % (len(digits), '91' if sender.startswith('+') else '81', swapped(digits))
    if all(ch in GSM or ch in GSM_EXT.values() for ch in text):
        count, ud = pack7(text)
        dcs = '00'
    else:
        ud = text.encode('utf-16-be')
        count, dcs = len(ud), '08'
    return head + dcs + swapped(time.strftime('%y%m%d%H%M%S')) + '00' + '%02X' % count + ud.hex().upper()


def inbox():
    """The stored messages; a line's number is its storage index, and a deleted message leaves null."""
    if not os.path.exists(inbox_path):
        return []
    with open(inbox_path, encoding='utf-8') as f:
        return [json.loads(line) for line in f if line.strip()]


def save_inbox(messages):
    if not any(messages):
        messages = []
    with open(inbox_path, 'w', encoding='utf-8') as f:
        f.writelines(json.dumps(m, ensure_ascii=False) + '\n' for m in messages)


def keep_sent(mode, number, text, pdu=''):
    with open(sent_path, 'a', encoding='utf-8') as f:
        f.write(json.dumps({'mode': mode, 'number': number, 'text': text, 'pdu': pdu}, ensure_ascii=False) + '\n')


class Modem:
    def __init__(self, fd):
        self.fd, self.pdu_mode, self.buffer, self.sending, self.refs = fd, True, b'', None, 0

    def reply(self, text):
        os.write(self.fd, text.encode('latin-1'))

    def feed(self, data):
        self.reply(data.decode('latin-1'))  # echo
        self.buffer += data
        while True:
            if self.sending is not None:
                if b'\x1a' not in self.buffer:
                    return
                body, self.buffer = self.buffer.split(b'\x1a', 1)
                self.finish_send(body.decode('latin-1').strip())
            elif b'\r' in self.buffer:
                line, self.buffer = self.buffer.split(b'\r', 1)
                self.command(line.decode('latin-1').strip())
            else:
                return

    def finish_send(self, body):
        try:
            if self.pdu_mode:
                number, text = decode_submit(body)
                keep_sent('pdu', number, text, body)
            else:
                keep_sent('text', self.sending, body)
            self.refs += 1
            self.reply('\r\n+CMGS: %d\r\n\r\nOK\r\n' % self.refs)
        except Exception as e:
            print('! bad PDU', repr(body), e, flush=True)
            self.reply('\r\n+CMS ERROR: 304\r\n')
        self.sending = None

    def command(self, line):
        print('<', line, flush=True)
        cmd = line.upper().replace(' ', '')
        if not cmd:
            return
        if cmd.startswith('AT+CMGF='):
            self.pdu_mode = cmd.endswith('0')
        elif cmd.startswith('AT+CMGS='):
            self.sending = line.split('=', 1)[1].strip().strip('"')
            return self.reply('\r\n> ')
        elif cmd.startswith('AT+CPMS'):
            n = len(list(filter(None, inbox())))
            return self.reply('\r\n+CPMS: %d,50,%d,50,%d,50\r\n\r\nOK\r\n' % (n, n, n))
        elif cmd.startswith('AT+CMGL'):
            out = ''
            for index, m in enumerate(inbox(), 1):
                if not m:
                    continue
                if self.pdu_mode:
                    pdu = encode_deliver(m['sender'], m['text'])
                    out += '\r\n+CMGL: %d,1,,%d\r\n%s' % (index, len(pdu) // 2 - 8, pdu)
                else:
                    out += '\r\n+CMGL: %d,"REC READ","%s",,"%s"\r\n%s' % (index, m['sender'], time.strftime('%y/%m/%d,%H:%M:%S'), m['text'])
            return self.reply(out + '\r\n\r\nOK\r\n')
        elif cmd.startswith('AT+CMGD='):
            messages, index = inbox(), int(cmd[8:].split(',')[0] or 0)
            if not 1 <= index <= len(messages) or not messages[index - 1]:
                return self.reply('\r\n+CMS ERROR: 321\r\n')
            messages[index - 1] = None
            save_inbox(messages)
        elif cmd.startswith('AT+CSQ'):
            return self.reply('\r\n+CSQ: 20,99\r\n\r\nOK\r\n')
        elif cmd.startswith('AT$$MOSEND='):
            fields = line.split('=', 1)[1].split(',')
            keep_sent('cdma', fields[0], bytes.fromhex(fields[5]).decode('cp1255'), line)
        elif cmd.startswith('AT$$READMTH'):
            messages = inbox()
            if any(messages):
                index = messages.index(next(filter(None, messages)))
                m, messages[index] = messages[index], None
                save_inbox(messages)
                hexed = m['text'].encode('cp1255', 'replace').hex().upper()
                return self.reply('\r\n$$READMTH: 0,0,%s,%s,%s,7,%s\r\n\r\nOK\r\n' % (m['sender'], time.strftime('%y%m%d'), time.strftime('%H%M%S'), hexed))
        elif not (cmd == 'AT' or cmd.startswith('AT$$HDR_MODE') or cmd.startswith('ATE')):
            return self.reply('\r\nERROR\r\n')
        self.reply('\r\nOK\r\n')


def main():
    os.makedirs(state, exist_ok=True)
    master, slave = os.openpty()
    tty.setraw(slave)
    for link in sys.argv[2:]:
        if os.path.lexists(link):
            os.remove(link)
        os.symlink(os.ttyname(slave), link)
    modem = Modem(master)
    while True:
        select.select([master], [], [])
        modem.feed(os.read(master, 4096))


main()
