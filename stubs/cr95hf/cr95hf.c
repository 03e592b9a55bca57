/*
 * Stand-in for the vendor's CR95HF.dll (a USB NFC reader), which cannot be had here: a plain
 * reader with one ISO 15693 tag, built into libCR95HF.so, where Mono resolves
 * DllImport("CR95HF.dll"). Only the six entry points that src/RFID.vb declares.
 *
 * The reader is plugged in while the environment variable CR95HF_TAG is set; a tag is in the
 * field while a file exists at that path. The file holds 8 bytes of UID (as the program shows
 * it), 1 byte of IC kind (0 or 1), then the memory: block b at offset 9 + 4b, 2048 blocks.
 * Bytes past the end of the file read FF; writes go to the file.
 *
 * Every call zero-fills the 256-byte reply buffer and writes NUL-terminated upper-case hex.
 * It returns 0, or 1 where the reader is unplugged, no tag answers, or the command is
 * malformed, unsupported for the IC kind or out of range.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define REPLY_SIZE 256
#define BLOCKS 2048
#define HEADER 9
#define IC_REF 0x2C

static const char *tag_path(void)
{
    const char *p = getenv("CR95HF_TAG");
    return p && *p ? p : NULL;
}

/* Reads up to max bytes of hex from cmd, stopping at the first non-hex character. */
static int parse_hex(const unsigned char *cmd, unsigned char *out, int max)
{
    static const char digits[] = "0123456789ABCDEF";
    int n = 0;
    while (n < max) {
        const char *hi = cmd[2 * n] ? strchr(digits, toupper(cmd[2 * n])) : NULL;
        const char *lo = hi && cmd[2 * n + 1] ? strchr(digits, toupper(cmd[2 * n + 1])) : NULL;
        if (!hi || !lo)
            break;
        out[n++] = (unsigned char)(((hi - digits) << 4) | (lo - digits));
    }
    return n;
}

static int fail(unsigned char *reply)
{
    memset(reply, 0, REPLY_SIZE);
    return 1;
}

/* Writes len bytes as hex; an answer that would not fit the buffer is refused. */
static int put_hex(unsigned char *reply, const unsigned char *data, int len)
{
    int i;
    if (2 * len + 1 > REPLY_SIZE)
        return fail(reply);
    memset(reply, 0, REPLY_SIZE);
    for (i = 0; i < len; i++)
        sprintf((char *)reply + 2 * i, "%02X", data[i]);
    return 0;
}

/* ISO 15693 CRC: reflected polynomial 8408, start FFFF, complemented at the end. */
static unsigned short iso15693_crc(const unsigned char *data, int len)
{
    unsigned short crc = 0xFFFF;
    int i, k;
    for (i = 0; i < len; i++) {
        crc ^= data[i];
        for (k = 0; k < 8; k++)
            crc = (crc & 1) ? (crc >> 1) ^ 0x8408 : crc >> 1;
    }
    return (unsigned short)~crc;
}

/* Frames a tag response as 80, length, response, CRC low byte first, 01. */
static int frame(unsigned char *reply, const unsigned char *resp, int len)
{
    unsigned char out[REPLY_SIZE];
    unsigned short crc = iso15693_crc(resp, len);
    if (len + 5 > REPLY_SIZE)
        return fail(reply);
    out[0] = 0x80;
    out[1] = (unsigned char)(len + 3);
    memcpy(out + 2, resp, len);
    out[2 + len] = crc & 0xFF;
    out[3 + len] = crc >> 8;
    out[4 + len] = 0x01;
    return put_hex(reply, out, len + 5);
}

int CR95HFDLL_USBconnect(void)
{
    return tag_path() ? 0 : 1;
}

int CR95HFDll_GetDLLrev(unsigned char *reply)
{
    memset(reply, 0, REPLY_SIZE);
    strcpy((char *)reply, "CR95HF stand-in 1.0 (stubs/cr95hf)");
    return 0;
}

int CR95HFDLL_getMCUrev(unsigned char *reply)
{
    static const unsigned char rev[] = {0x00, 0x03, 0x03, 0x00, 0x00};
    if (!tag_path())
        return fail(reply);
    return put_hex(reply, rev, sizeof rev);
}

int CR95HFDll_Select(const unsigned char *cmd, unsigned char *reply)
{
    static const unsigned char ok[] = {0x00, 0x00};
    unsigned char c[2];
    if (!tag_path() || parse_hex(cmd, c, 2) < 2 || c[0] != 0x01 || c[1] != 0x0D)
        return fail(reply);
    return put_hex(reply, ok, 2);
}

/* "01" command length data, as the reader's register commands are sent. */
int CR95HFDll_STCmd(const unsigned char *cmd, unsigned char *reply)
{
    static const unsigned char ok[] = {0x00, 0x00};
    unsigned char c[3 + 255];
    int n = parse_hex(cmd, c, 3);
    if (!tag_path() || n < 3 || c[0] != 0x01 || parse_hex(cmd, c, 3 + c[2]) < 3 + c[2])
        return fail(reply);
    return put_hex(reply, ok, 2);
}

int CR95HFDll_SendReceive(const unsigned char *cmd, unsigned char *reply)
{
    unsigned char c[8], tag[HEADER], resp[REPLY_SIZE];
    const char *path = tag_path();
    FILE *f;
    int n = parse_hex(cmd, c, 2), i, kind, addr, count, rc = 1;

    if (!path || !(f = fopen(path, "r+b")))
        return fail(reply);
    if (fread(tag, 1, HEADER, f) != HEADER || n < 2) {
        fclose(f);
        return fail(reply);
    }
    kind = tag[8];
    memset(resp, 0, sizeof resp);

    if (c[0] == 0x26 && c[1] == 0x01 && parse_hex(cmd, c, 3) == 3 && c[2] == 0x00) {
        /* Inventory: flags, DSFID, UID low byte first. */
        for (i = 0; i < 8; i++)
            resp[2 + i] = tag[7 - i];
        rc = frame(reply, resp, 10);
    } else if (c[0] == 0x0A && c[1] == 0x2B) {
        /* System info: the full answer for IC kind 0, flags and info byte alone for kind 1. */
        if (kind == 1) {
            resp[0] = 0x01;
            resp[1] = 0x0F;
            rc = frame(reply, resp, 2);
        } else {
            resp[1] = 0x0F;
            for (i = 0; i < 8; i++)
                resp[2 + i] = tag[7 - i];
            resp[12] = 0xFF & (BLOCKS - 1);
            resp[13] = (BLOCKS - 1) >> 8;
            resp[14] = 0x03;
            resp[15] = IC_REF;
            rc = frame(reply, resp, 16);
        }
    } else if ((kind == 0 && c[0] == 0x0A && c[1] == 0x23 && parse_hex(cmd, c, 5) == 5) ||
               (kind == 1 && c[0] == 0x02 && c[1] == 0x33 && parse_hex(cmd, c, 6) == 6)) {
        /* Read n+1 blocks from a two-byte address, low byte first, where the answer fits. */
        addr = c[2] | (c[3] << 8);
        count = c[4] + 1;
        if (addr + count <= BLOCKS && 2 * (1 + 4 * count + 5) < REPLY_SIZE) {
            memset(resp + 1, 0xFF, 4 * count);
            fseek(f, HEADER + 4L * addr, SEEK_SET);
            if (fread(resp + 1, 1, 4 * count, f) < (size_t)(4 * count))
                clearerr(f);
            rc = frame(reply, resp, 1 + 4 * count);
        }
    } else if ((kind == 0 && c[0] == 0x0A && c[1] == 0x21) || (kind == 1 && c[0] == 0x02 && c[1] == 0x31)) {
        /* Write one block of four bytes, padding a short file with FF up to it. */
        unsigned char w[8];
        if (parse_hex(cmd, w, 8) == 8) {
            addr = w[2] | (w[3] << 8);
            if (addr < BLOCKS) {
                fseek(f, 0, SEEK_END);
                for (i = ftell(f); i < HEADER + 4 * addr; i++)
                    fputc(0xFF, f);
                fseek(f, HEADER + 4L * addr, SEEK_SET);
                fwrite(w + 4, 1, 4, f);
                rc = frame(reply, resp, 1);
            }
        }
    }
    fclose(f);
    return rc ? fail(reply) : 0;
}
