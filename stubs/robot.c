/* Stand-in for the robot car at the far end of the USB serial link (38400 baud). It speaks the
 * robot's side of the protocol that main, transfer and getlog speak, on its end of a
 * pseudo-terminal pair made by socat, whose other end is the program's COM<n>:
 *     socat pty,raw,echo=0,link=COM3 pty,raw,echo=0,link=robot.tty &
 *     ./robot robot.tty robot.txt program.bin
 * robot.txt is a small file the user makes; it is read again for every command, so its values
 * can be changed while the robot runs. Lines (all optional):
 *     sensors 0 12 45 100 7 0 0 99   eight sensor values in percent, bit 7 first
 *     battery 4.8                    battery voltage
 *     version 1.0                    firmware version, answered to "V"
 *     memory 4096                    bytes of block program memory
 *     log 10100101                   a log row of eight bits; one line per row
 * Commands end in CR LF, replies are lines ending in CR LF:
 *     A   "A0", the sensors bit 7 to bit 0 as two characters each (":0" is 100), the battery
 *         in tenths of a volt (two digits)
 *     V   "V" and the version
 *     E   erases the stored block program, "E0"
 *     F   "F", a space, 32 data bytes and the low byte of their sum (35 bytes, no line end):
 *         stored after the bytes before it, "F0"; "F1" when the sum is wrong or memory is full
 *     R   writes the stored block program to program.bin, "R0"
 *     S0  starts reading the log, "S0" ("S1" when it is already being read)
 *     S1  the next log row: "S0" and its eight bits; "S2" when there is none left
 * Built by src/pblock.vbproj as robot beside pblock.exe. */
#include <fcntl.h>
#include <stdio.h>
#include <string.h>
#include <termios.h>
#include <unistd.h>

#define MAX_MEMORY 65536
#define MAX_ROWS 1024

static const char *state_path, *program_path;
static unsigned char memory[MAX_MEMORY];
static long stored;
static int log_next = -1;

static int sensors[8];
static double battery;
static char version[64];
static long memory_size;
static char rows[MAX_ROWS][9];
static int row_count;

static void read_state(void)
{
    char line[256], word[32];
    FILE *f;

    memset(sensors, 0, sizeof sensors);
    battery = 0;
    strcpy(version, "1.0");
    memory_size = 4096;
    row_count = 0;
    f = fopen(state_path, "r");
    if (f == NULL)
        return;
    while (fgets(line, sizeof line, f) != NULL) {
        if (sscanf(line, "%31s", word) != 1)
            continue;
        if (strcmp(word, "sensors") == 0)
            sscanf(line, "%*s %d %d %d %d %d %d %d %d", &sensors[0], &sensors[1], &sensors[2],
                   &sensors[3], &sensors[4], &sensors[5], &sensors[6], &sensors[7]);
        else if (strcmp(word, "battery") == 0)
            sscanf(line, "%*s %lf", &battery);
        else if (strcmp(word, "version") == 0)
            sscanf(line, "%*s %63s", version);
        else if (strcmp(word, "memory") == 0)
            sscanf(line, "%*s %ld", &memory_size);
        else if (strcmp(word, "log") == 0 && row_count < MAX_ROWS
                 && sscanf(line, "%*s %8s", rows[row_count]) == 1)
            row_count++;
    }
    fclose(f);
    if (memory_size > MAX_MEMORY)
        memory_size = MAX_MEMORY;
}

static void reply(int fd, const char *text)
{
    char out[128];
    int n = snprintf(out, sizeof out, "%s\r\n", text);
    if (write(fd, out, n) != n)
        perror("robot: write");
}

static void packet(int fd, const unsigned char *p)
{
    int i, sum = 0;

    for (i = 0; i < 32; i++)
        sum += p[i + 2];
    if ((sum & 0xFF) != p[34] || stored + 32 > memory_size) {
        reply(fd, "F1");
        return;
    }
    memcpy(memory + stored, p + 2, 32);
    stored += 32;
    reply(fd, "F0");
}

static void command(int fd, const char *cmd)
{
    char out[64];
    int i, tenths;
    FILE *f;

    read_state();
    if (strcmp(cmd, "A") == 0) {
        strcpy(out, "A0");
        for (i = 0; i < 8; i++) {
            out[2 + 2 * i] = (char)('0' + sensors[i] / 10);
            out[3 + 2 * i] = (char)('0' + sensors[i] % 10);
        }
        tenths = (int)(battery * 10 + 0.5);
        snprintf(out + 18, sizeof out - 18, "%02d", tenths);
        reply(fd, out);
    } else if (strcmp(cmd, "V") == 0) {
        snprintf(out, sizeof out, "V%s", version);
        reply(fd, out);
    } else if (strcmp(cmd, "E") == 0) {
        memset(memory, 0, sizeof memory);
        stored = 0;
        reply(fd, "E0");
    } else if (strcmp(cmd, "R") == 0) {
        f = fopen(program_path, "wb");
        if (f != NULL) {
            fwrite(memory, 1, stored, f);
            fclose(f);
        }
        reply(fd, "R0");
    } else if (strcmp(cmd, "S0") == 0) {
        if (log_next >= 0) {
            reply(fd, "S1");
        } else {
            log_next = 0;
            reply(fd, "S0");
        }
    } else if (strcmp(cmd, "S1") == 0) {
        if (log_next >= 0 && log_next < row_count) {
            snprintf(out, sizeof out, "S0%s", rows[log_next++]);
            reply(fd, out);
        } else {
            log_next = -1;
            reply(fd, "S2");
        }
    }
}

int main(int argc, char **argv)
{
    unsigned char buf[4096];
    size_t len = 0;
    struct termios tio;
    int fd;
    ssize_t n;

    if (argc != 4) {
        fprintf(stderr, "usage: robot TTY STATE_FILE PROGRAM_FILE\n");
        return 2;
    }
    state_path = argv[2];
    program_path = argv[3];
    fd = open(argv[1], O_RDWR | O_NOCTTY);
    if (fd < 0) {
        perror(argv[1]);
        return 1;
    }
    if (tcgetattr(fd, &tio) == 0) {
        cfmakeraw(&tio);
        tcsetattr(fd, TCSANOW, &tio);
    }
    while ((n = read(fd, buf + len, sizeof buf - len)) > 0) {
        len += (size_t)n;
        for (;;) {
            unsigned char *end;
            size_t used;
            if (len > 0 && buf[0] == 'F') {
                if (len < 35)
                    break;
                packet(fd, buf);
                used = 35;
            } else {
                end = memchr(buf, '\n', len);
                if (end == NULL) {
                    if (len == sizeof buf)
                        len = 0;
                    break;
                }
                used = (size_t)(end - buf) + 1;
                *end = '\0';
                if (end > buf && end[-1] == '\r')
                    end[-1] = '\0';
                command(fd, (char *)buf);
            }
            memmove(buf, buf + used, len - used);
            len -= used;
        }
    }
    return 0;
}
