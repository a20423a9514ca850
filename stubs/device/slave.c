/* Stand-in Modbus RTU slave device for eModbus, on Debian's libmodbus.
 * Usage: slave PORT ID[,ID...] [ADDR=VALUE ...]
 * Every listed slave id answers functions 3, 6 and 16 from one table of 65536 holding
 * registers, set from the ADDR=VALUE arguments (decimal or 0x hex); a request for any other
 * id, or with a bad CRC, gets no reply. */
#include <errno.h>
#include <modbus.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/select.h>
#include <unistd.h>

/* One byte from fd, or -1 after ms milliseconds of silence (ms < 0 waits for ever). */
static int read_byte(int fd, int ms)
{
    struct timeval tv = {0, ms * 1000};
    fd_set set;
    unsigned char b;
    FD_ZERO(&set);
    FD_SET(fd, &set);
    if (select(fd + 1, &set, NULL, NULL, ms < 0 ? NULL : &tv) <= 0 || read(fd, &b, 1) != 1)
        return -1;
    return b;
}

static unsigned crc16(const unsigned char *p, int n)
{
    unsigned crc = 0xFFFF;
    while (n--) {
        crc ^= *p++;
        for (int i = 0; i < 8; i++)
            crc = (crc & 1) ? (crc >> 1) ^ 0xA001 : crc >> 1;
    }
    return crc;
}

int main(int argc, char **argv)
{
    static int served[256];
    if (argc < 3) {
        fprintf(stderr, "usage: %s PORT ID[,ID...] [ADDR=VALUE ...]\n", argv[0]);
        return 2;
    }
    for (char *id = strtok(argv[2], ","); id; id = strtok(NULL, ","))
        served[atoi(id) & 0xFF] = 1;

    modbus_mapping_t *map = modbus_mapping_new(0, 0, 65536, 0);
    for (int i = 3; i < argc; i++) {
        char *eq = strchr(argv[i], '=');
        if (eq)
            map->tab_registers[strtol(argv[i], NULL, 0) & 0xFFFF] = (uint16_t)strtol(eq + 1, NULL, 0);
    }

    modbus_t *ctx = modbus_new_rtu(argv[1], 9600, 'N', 8, 1);
    if (!ctx || modbus_connect(ctx) == -1) {
        fprintf(stderr, "cannot open %s: %s\n", argv[1], modbus_strerror(errno));
        return 1;
    }
    /* libmodbus waits this long before it answers a bad request with an exception. */
    modbus_set_response_timeout(ctx, 0, 1000);
    int fd = modbus_get_socket(ctx);
    unsigned char req[MODBUS_RTU_MAX_ADU_LENGTH];

    /* libmodbus itself answers one slave id only, so framing and the id check are done here
     * and libmodbus builds the reply. A frame is 8 bytes, or 9 + its byte count for function
     * 16; a gap of 50 ms inside a frame drops it. */
    for (;;) {
        int n = 0, need = 8, c;
        while (n < need && (c = read_byte(fd, n ? 50 : -1)) >= 0) {
            req[n++] = (unsigned char)c;
            if (n == 7 && req[1] == 16)
                need = 9 + req[6];
        }
        if (n < need || crc16(req, need - 2) != (unsigned)(req[need - 2] | req[need - 1] << 8))
            continue;
        if (!served[req[0]])
            continue;
        modbus_set_slave(ctx, req[0]);
        modbus_reply(ctx, req, need, map);
    }
}
