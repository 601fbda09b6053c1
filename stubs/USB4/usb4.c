/*
 * STAND-IN for the maker's USB4.dll driver and the USB4 board behind it, neither of which can be
 * had here. Built as libUSB4.so, Mono loads it for DllImport("USB4.dll") when it lies on the
 * library path. It exports every USB4_* entry point that 006_USB4Wrapper/src/USB4.cs declares,
 * with the same signatures (a bool is a 4-byte int, as Mono marshals it).
 *
 * The boards are registers in memory. The simulated bus is the file named by USB4_DEVICES, read
 * again whenever it changed, one line a connected board:
 *     address count0 count1 count2 count3 input estop adc0 adc1 adc2 adc3
 * (fields after the address are optional, '#' starts a comment). A board's counters start at the
 * counts of its line when it first appears; each later change of a count moves the counter by the
 * difference, the other way when forward is off, within 24 bits.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <pthread.h>
#include <sys/stat.h>

#define EXPORT __attribute__((visibility("default")))

/* Codes and sizes as USB4.cs numbers them. */
#define SUCCESS 0
#define DEVICE_NOT_OPEN -1
#define INVALID_A2D_CHANNEL -6
#define INVALID_COUNTER_MODE -7
#define INVALID_D2A_CHANNEL -8
#define INVALID_D2A_MODE -9
#define INVALID_DEVICE_NUMBER -10
#define INVALID_ENCODER_NUMBER -11
#define INVALID_MODULE_NUMBER -12
#define INVALID_PARAMETER -13
#define INVALID_QUADRATURE_MODE -14
#define INVALID_REGISTER_NUMBER -15
#define INVALID_SIGNAL_LENGTH_CODE -16
#define MODULE_NUMBER_ALREADY_ASSIGNED -17
#define MODULE_NUMBER_NOT_FOUND -18
#define INVALID_D2A_VALUE -20
#define NO_DEVICES_FOUND -32

#define MAX_ENCODERS 4
#define MAX_DEVICES 32
#define MAX_ADDRESSES 32
#define MAX_COUNT 0xFFFFFFu
#define FIFO_MAX_COUNT 196607
#define NREG 0x44

/* Registers; an encoder's registers lie at its base plus these offsets. */
enum { PRESET, OUTPUT_LATCH, MATCH, CONTROL, STATUS, COUNTER, TRANSFER_PRESET, CMD };
static const int ENC_BASE[MAX_ENCODERS] = { 0x00, 0x08, 0x10, 0x30 };
#define TIMESTAMP_OUTPUT_LATCH_REGISTER 0x0f
#define TIMESTAMP_REGISTER 0x17
#define INPUT_TRIGGER_CONTROL_REGISTER 0x1b
#define INPUT_TRIGGER_STATUS_REGISTER 0x1c
#define SAMPLING_RATE_MULTIPLIER_REGISTER 0x1e
#define SAMPLING_RATE_COUNTER_REGISTER 0x1f
#define FIFO_ON_OFF_REGISTER 0x25
#define FIFO_BUFFER_COUNT 0x27
#define INPUT_PORT_REGISTER 0x28
#define SAMPLES_TO_COLLECT_REGISTER 0x2b
#define SAMPLES_REMAINING_TO_COLLECT_REGISTER 0x2c
#define AQUISITION_CONTROL_REGISTER 0x2d
#define OUTPUT_PORT_REGISTER 0x2e
#define OUTPUT_PORT_SETUP_REGISTER 0x2f
#define A2D_BASE_REGISTER 0x37
#define D2A_CONTROL_REGISTER 0x3b
#define PW0_REGISTER 0x3c

/* Control and status bits (CONTROL_BIT_*, STATUS_BIT_* and EncoderControlMode). */
#define CTL_TRIGGER_ON_ZERO 0x80u
#define CTL_TRIGGER_ON_MATCH 0x100u
#define CTL_TRIGGER_ON_ROLLOVER 0x200u
#define CTL_TRIGGER_ON_ROLLUNDER 0x400u
#define CTL_TRIGGER_ON_INDEX 0x800u
#define CTL_TRIGGER_ON_INCREASE 0x1000u
#define CTL_TRIGGER_ON_DECREASE 0x2000u
#define CTL_MULTIPLIER_SHIFT 14
#define CTL_COUNTER_MODE_SHIFT 16
#define CTL_COUNTER_ENABLE 0x40000u
#define CTL_COUNT_DIRECTION 0x80000u
#define CTL_INDEX_ENABLE 0x100000u
#define CTL_INVERT_INDEX 0x200000u
#define CTL_PRESET_ON_INDEX 0x400000u
#define CTL_ENABLE_CAPTURE 0x800000u
#define ST_ZERO 0x80u
#define ST_MATCH 0x100u
#define ST_CARRY 0x200u
#define ST_BORROW 0x400u
#define ST_INDEX 0x800u
#define ST_ADVANCE 0x1000u
#define ST_RETARD 0x2000u
#define ST_LATCHED 0x3F80u
#define ST_LIVE_SHIFT 7
#define ST_LAST_DIRECTION 0x8000000u
#define FIFO_ENABLED 0x100u
#define INPUT_PORT_ESTOP 0x100u
#define ACQUIRING 0x1u

/* The simulated board's identity. */
#define ID_VERSION 0x0100
#define ID_DRIVER_BUILD 1
#define ID_ROM_ID 0x44
#define ID_MODEL 4
#define ID_SERIAL_BASE 100000u
#define ID_MONTH 1
#define ID_DAY 1
#define ID_YEAR 2020
#define FACTORY_SAMPLING_RATE_MULTIPLIER 48000u /* ticks between acquisition samples: 1 ms */
#define FACTORY_CONTROL (CTL_TRIGGER_ON_INCREASE | CTL_TRIGGER_ON_DECREASE) /* a captured move in either way is buffered */

typedef struct { /* FIFOBufferRecord as USB4.cs lays it out */
    uint8_t Header[6];
    uint8_t Input;
    uint8_t EStop;
    uint32_t Time;
    uint32_t Count[4];
    uint8_t Status[4];
    uint16_t ADC[4];
} Record;

typedef struct { /* kept beside the registers, saved and restored with them */
    uint8_t moduleAddress, pwmDivisor, pwmFlags;
    uint16_t a2dFrequency, d2a[4];
    uint8_t trig1[8], trig1And, trig2[8], trig2And, adcTrig[8], pwmTrig[8], encoderChannels;
    uint16_t adcThreshold[8];
    uint32_t pwmThreshold[8], logSamples;
} Settings;

typedef struct {
    int present, key;
    uint32_t reg[NREG];
    Settings set, saved;
    uint32_t savedReg[NREG];
    long long seen[MAX_ENCODERS]; /* the counts of the bus line last read */
    uint8_t input, estop;
    uint16_t adc[4];
    uint64_t timeZero, lastMove[MAX_ENCODERS], acqStart; /* in ticks since the library loaded */
    float rpm[MAX_ENCODERS];
    Record *fifo;
    uint32_t head, taken;
    uint8_t eeprom[256];
} Board;

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static Board boards[MAX_DEVICES];
static int order[MAX_DEVICES], ndev, isOpen;
static struct stat busStat;
static int busSeen;
static uint64_t loaded;

static uint64_t ticks(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (uint64_t)t.tv_sec * 48000000u + (uint64_t)t.tv_nsec * 48 / 1000 - loaded;
}

__attribute__((constructor)) static void onLoad(void) { loaded = 0; loaded = ticks(); }

static uint32_t stamp(Board *b) { return (uint32_t)(ticks() - b->timeZero); }
static uint32_t *enc(Board *b, int e) { return &b->reg[ENC_BASE[e]]; }

static int isParameter(int r)
{
    int e;
    for (e = 0; e < MAX_ENCODERS; e++)
        if (r >= ENC_BASE[e] && r < ENC_BASE[e] + 8)
            return r - ENC_BASE[e] == PRESET || r - ENC_BASE[e] == MATCH || r - ENC_BASE[e] == CONTROL;
    return r != TIMESTAMP_OUTPUT_LATCH_REGISTER && r != TIMESTAMP_REGISTER && r != INPUT_TRIGGER_STATUS_REGISTER
        && r != SAMPLING_RATE_COUNTER_REGISTER && r != FIFO_BUFFER_COUNT && r != INPUT_PORT_REGISTER
        && r != SAMPLES_REMAINING_TO_COLLECT_REGISTER && r != AQUISITION_CONTROL_REGISTER
        && !(r >= A2D_BASE_REGISTER && r < A2D_BASE_REGISTER + 4);
}

static void factory(Board *b)
{
    int r, e;
    for (r = 0; r < NREG; r++)
        if (isParameter(r))
            b->reg[r] = 0;
    for (e = 0; e < MAX_ENCODERS; e++)
        enc(b, e)[CONTROL] = FACTORY_CONTROL;
    memset(&b->set, 0, sizeof b->set);
    b->set.moduleAddress = (uint8_t)b->key;
    b->reg[SAMPLING_RATE_MULTIPLIER_REGISTER] = FACTORY_SAMPLING_RATE_MULTIPLIER;
}

static void push(Board *b)
{
    uint32_t n = b->reg[FIFO_BUFFER_COUNT];
    Record *r;
    int e;
    if (n >= FIFO_MAX_COUNT)
        return;
    if (!b->fifo)
        b->fifo = calloc(FIFO_MAX_COUNT, sizeof(Record));
    r = &b->fifo[(b->head + n) % FIFO_MAX_COUNT];
    memset(r, 0, sizeof *r);
    r->Input = b->input;
    r->EStop = b->estop;
    r->Time = stamp(b);
    for (e = 0; e < MAX_ENCODERS; e++) {
        r->Count[e] = enc(b, e)[COUNTER];
        r->Status[e] = (uint8_t)(enc(b, e)[STATUS] >> ST_LIVE_SHIFT);
        r->ADC[e] = b->adc[e];
    }
    b->reg[FIFO_BUFFER_COUNT] = n + 1;
}

static Record *pop(Board *b)
{
    Record *r = &b->fifo[b->head];
    b->head = (b->head + 1) % FIFO_MAX_COUNT;
    b->reg[FIFO_BUFFER_COUNT]--;
    return r;
}

/* Moves encoder e by delta counts of its input; returns 1 when the move should trigger a record. */
static int move(Board *b, int e, long long delta)
{
    uint32_t *r = enc(b, e), live;
    uint64_t now = ticks();
    long long c;
    if (r[CONTROL] & CTL_COUNT_DIRECTION)
        delta = -delta;
    c = (long long)r[COUNTER] + delta;
    r[COUNTER] = (uint32_t)c & MAX_COUNT;
    live = (delta > 0 ? ST_ADVANCE : ST_RETARD) | (c > MAX_COUNT ? ST_CARRY : 0) | (c < 0 ? ST_BORROW : 0)
        | (r[COUNTER] == 0 ? ST_ZERO : 0) | (r[COUNTER] == r[MATCH] ? ST_MATCH : 0);
    r[STATUS] = (r[STATUS] & ST_LATCHED) | live | live << ST_LIVE_SHIFT | (delta < 0 ? ST_LAST_DIRECTION : 0);
    /* counts per minute over the time since the encoder's last move */
    b->rpm[e] = b->lastMove[e] ? (float)(delta * 60.0 * 48000000.0 / (double)(now - b->lastMove[e])) : 0;
    b->lastMove[e] = now;
    return (r[CONTROL] & CTL_ENABLE_CAPTURE) && (r[CONTROL] & (delta > 0 ? CTL_TRIGGER_ON_INCREASE : CTL_TRIGGER_ON_DECREASE));
}

/* Returns 1 when an enabled digital-input trigger sees its edge between the two input values. */
static int inputEdges(Board *b, uint8_t old, uint8_t now)
{
    uint32_t ctl = b->reg[INPUT_TRIGGER_CONTROL_REGISTER];
    int bit, hit = 0;
    for (bit = 0; bit < 8; bit++) {
        int was = old >> bit & 1, is = now >> bit & 1, rising = ctl >> (8 + bit) & 1;
        if ((ctl >> bit & 1) && was != is && is == rising) {
            b->reg[INPUT_TRIGGER_STATUS_REGISTER] |= 1u << bit;
            hit = 1;
        }
    }
    return hit;
}

static void acquire(Board *b)
{
    uint32_t period = b->reg[SAMPLING_RATE_MULTIPLIER_REGISTER] ? b->reg[SAMPLING_RATE_MULTIPLIER_REGISTER] : 1;
    uint64_t due;
    if (!(b->reg[AQUISITION_CONTROL_REGISTER] & ACQUIRING))
        return;
    due = (ticks() - b->acqStart) / period;
    b->reg[SAMPLING_RATE_COUNTER_REGISTER] = (uint32_t)due;
    while (b->taken < due && b->reg[SAMPLES_REMAINING_TO_COLLECT_REGISTER] > 0) {
        push(b);
        b->taken++;
        if (--b->reg[SAMPLES_REMAINING_TO_COLLECT_REGISTER] == 0)
            b->reg[AQUISITION_CONTROL_REGISTER] &= ~ACQUIRING;
    }
}

/* Reads the bus file again when it changed. */
static void sync(void)
{
    const char *path = getenv("USB4_DEVICES");
    struct stat st;
    FILE *f;
    char line[512];
    int i, e, seen[MAX_DEVICES] = { 0 };
    if (!path || stat(path, &st) != 0)
        memset(&st, 0, sizeof st);
    if (busSeen && st.st_ino == busStat.st_ino && st.st_size == busStat.st_size
        && st.st_mtim.tv_sec == busStat.st_mtim.tv_sec && st.st_mtim.tv_nsec == busStat.st_mtim.tv_nsec)
        goto sampled;
    busStat = st;
    busSeen = 1;
    ndev = 0;
    f = path ? fopen(path, "r") : NULL;
    while (f && ndev < MAX_DEVICES && fgets(line, sizeof line, f)) {
        long long v[11] = { 0 };
        int n, slot = -1;
        Board *b;
        uint8_t old;
        int trigger = 0;
        if (strchr(line, '#'))
            *strchr(line, '#') = 0;
        n = sscanf(line, "%lld %lld %lld %lld %lld %lld %lld %lld %lld %lld %lld", &v[0], &v[1], &v[2], &v[3],
                   &v[4], &v[5], &v[6], &v[7], &v[8], &v[9], &v[10]);
        if (n < 1)
            continue;
        for (i = 0; i < MAX_DEVICES; i++)
            if (boards[i].present && boards[i].key == v[0] && !seen[i])
                slot = i;
        for (i = 0; slot < 0 && i < MAX_DEVICES; i++)
            if (!boards[i].present && !seen[i]) {
                slot = i;
                b = &boards[i];
                free(b->fifo);
                memset(b, 0, sizeof *b);
                b->key = (int)v[0];
                factory(b);
                memcpy(b->savedReg, b->reg, sizeof b->reg);
                b->saved = b->set;
                b->present = 1;
                for (e = 0; e < MAX_ENCODERS; e++) {
                    enc(b, e)[COUNTER] = (uint32_t)v[1 + e] & MAX_COUNT;
                    b->seen[e] = v[1 + e];
                }
                b->input = (uint8_t)v[5];
            }
        if (slot < 0)
            continue;
        b = &boards[slot];
        seen[slot] = 1;
        order[ndev++] = slot;
        for (e = 0; e < MAX_ENCODERS; e++) {
            if (v[1 + e] != b->seen[e])
                trigger |= move(b, e, v[1 + e] - b->seen[e]);
            b->seen[e] = v[1 + e];
        }
        old = b->input;
        b->input = (uint8_t)v[5];
        trigger |= inputEdges(b, old, b->input);
        if (n > 6)
            b->estop = v[6] != 0;
        for (e = 0; e < 4; e++)
            b->adc[e] = (uint16_t)v[7 + e];
        if (trigger && (b->reg[FIFO_ON_OFF_REGISTER] & FIFO_ENABLED))
            push(b);
    }
    if (f)
        fclose(f);
    for (i = 0; i < MAX_DEVICES; i++)
        if (!seen[i])
            boards[i].present = 0;
sampled:
    for (i = 0; i < ndev; i++)
        acquire(&boards[order[i]]);
}

/* Every entry point opens with one of these: the lock, the bus read, the checks of its numbers. */
static short begin(short d, Board **b)
{
    pthread_mutex_lock(&lock);
    sync();
    if (!isOpen)
        return DEVICE_NOT_OPEN;
    if (d < 0 || d >= ndev)
        return INVALID_DEVICE_NUMBER;
    *b = &boards[order[d]];
    return SUCCESS;
}
static short beginEnc(short d, short e, Board **b)
{
    short r = begin(d, b);
    if (r == SUCCESS && (e < 0 || e >= MAX_ENCODERS))
        r = INVALID_ENCODER_NUMBER;
    return r;
}
#define END(r) do { short end_ = (r); pthread_mutex_unlock(&lock); return end_; } while (0)
#define DEV(d) Board *b; short rc = begin(d, &b); if (rc != SUCCESS) END(rc)
#define ENC(d, e) Board *b; short rc = beginEnc(d, e, &b); if (rc != SUCCESS) END(rc)

EXPORT short USB4_Initialize(short *count)
{
    pthread_mutex_lock(&lock);
    sync();
    *count = (short)ndev;
    isOpen = ndev > 0;
    END(ndev > 0 ? SUCCESS : NO_DEVICES_FOUND);
}

EXPORT void USB4_Shutdown(void)
{
    pthread_mutex_lock(&lock);
    isOpen = 0;
    pthread_mutex_unlock(&lock);
}

EXPORT short USB4_DeviceCount(void)
{
    pthread_mutex_lock(&lock);
    sync();
    END(isOpen ? ndev : DEVICE_NOT_OPEN);
}

EXPORT short USB4_GetDeviceNo(uint8_t address, short *device)
{
    int i;
    pthread_mutex_lock(&lock);
    sync();
    if (!isOpen)
        END(DEVICE_NOT_OPEN);
    for (i = 0; i < ndev; i++)
        if (boards[order[i]].set.moduleAddress == address) {
            *device = (short)i;
            END(SUCCESS);
        }
    END(MODULE_NUMBER_NOT_FOUND);
}

/* Registers */

EXPORT short USB4_ReadRegister(short d, short r, uint32_t *value)
{
    DEV(d);
    if (r < 0 || r >= NREG)
        END(INVALID_REGISTER_NUMBER);
    if (r == TIMESTAMP_REGISTER)
        b->reg[r] = stamp(b);
    else if (r == INPUT_PORT_REGISTER)
        b->reg[r] = b->input | (b->estop ? INPUT_PORT_ESTOP : 0);
    else if (r >= A2D_BASE_REGISTER && r < A2D_BASE_REGISTER + 4)
        b->reg[r] = b->adc[r - A2D_BASE_REGISTER];
    *value = b->reg[r];
    END(SUCCESS);
}

EXPORT short USB4_WriteRegister(short d, short r, uint32_t value)
{
    int e;
    DEV(d);
    if (r < 0 || r >= NREG)
        END(INVALID_REGISTER_NUMBER);
    for (e = 0; e < MAX_ENCODERS; e++) {
        if (r == ENC_BASE[e] + COUNTER) {
            enc(b, e)[COUNTER] = 0;
            END(SUCCESS);
        }
        if (r == ENC_BASE[e] + TRANSFER_PRESET) {
            enc(b, e)[COUNTER] = enc(b, e)[PRESET] & MAX_COUNT;
            END(SUCCESS);
        }
        if (r == ENC_BASE[e] + STATUS) {
            enc(b, e)[STATUS] &= ~(value & ST_LATCHED);
            END(SUCCESS);
        }
    }
    if (r == INPUT_TRIGGER_STATUS_REGISTER)
        b->reg[r] &= ~value;
    else
        b->reg[r] = value;
    END(SUCCESS);
}

/* Encoder control bits */

static short setBit(short d, short e, uint32_t bit, int on)
{
    ENC(d, e);
    enc(b, e)[CONTROL] = on ? enc(b, e)[CONTROL] | bit : enc(b, e)[CONTROL] & ~bit;
    END(SUCCESS);
}
static short getBit(short d, short e, uint32_t bit, int *on)
{
    ENC(d, e);
    *on = (enc(b, e)[CONTROL] & bit) != 0;
    END(SUCCESS);
}
#define CONTROL_BIT(Name, bit) \
    EXPORT short USB4_Set##Name(short d, short e, int on) { return setBit(d, e, bit, on); } \
    EXPORT short USB4_Get##Name(short d, short e, int *on) { return getBit(d, e, bit, on); }
CONTROL_BIT(CaptureEnabled, CTL_ENABLE_CAPTURE)
CONTROL_BIT(CounterEnabled, CTL_COUNTER_ENABLE)
CONTROL_BIT(EnableIndex, CTL_INDEX_ENABLE)
CONTROL_BIT(InvertIndex, CTL_INVERT_INDEX)
CONTROL_BIT(PresetOnIndex, CTL_PRESET_ON_INDEX)
CONTROL_BIT(TriggerOnZero, CTL_TRIGGER_ON_ZERO)
CONTROL_BIT(TriggerOnMatch, CTL_TRIGGER_ON_MATCH)
CONTROL_BIT(TriggerOnRollover, CTL_TRIGGER_ON_ROLLOVER)
CONTROL_BIT(TriggerOnRollunder, CTL_TRIGGER_ON_ROLLUNDER)
CONTROL_BIT(TriggerOnIndex, CTL_TRIGGER_ON_INDEX)
CONTROL_BIT(TriggerOnIncrease, CTL_TRIGGER_ON_INCREASE)
CONTROL_BIT(TriggerOnDecrease, CTL_TRIGGER_ON_DECREASE)

/* Registers that a Get, or a Set and Get pair, reach as they stand. */
#define ENCODER_REGISTER(Name, r) \
    EXPORT short USB4_Set##Name(short d, short e, uint32_t v) { ENC(d, e); enc(b, e)[r] = v; END(SUCCESS); } \
    EXPORT short USB4_Get##Name(short d, short e, uint32_t *v) { ENC(d, e); *v = enc(b, e)[r]; END(SUCCESS); }
#define GET_REGISTER(Name, r) \
    EXPORT short USB4_Get##Name(short d, uint32_t *v) { DEV(d); *v = b->reg[r]; END(SUCCESS); }
#define REGISTER(Name, r) \
    EXPORT short USB4_Set##Name(short d, uint32_t v) { DEV(d); b->reg[r] = v; END(SUCCESS); } \
    GET_REGISTER(Name, r)
ENCODER_REGISTER(ControlMode, CONTROL)
ENCODER_REGISTER(PresetValue, PRESET)
REGISTER(SamplesToCollect, SAMPLES_TO_COLLECT_REGISTER)
REGISTER(SamplingRateMultiplier, SAMPLING_RATE_MULTIPLIER_REGISTER)
GET_REGISTER(SamplesRemaining, SAMPLES_REMAINING_TO_COLLECT_REGISTER)
GET_REGISTER(SamplingRateCounter, SAMPLING_RATE_COUNTER_REGISTER)

/* Forward is the count direction bit cleared. */
EXPORT short USB4_SetForward(short d, short e, int forward) { return setBit(d, e, CTL_COUNT_DIRECTION, !forward); }
EXPORT short USB4_GetForward(short d, short e, int *forward)
{
    short r = getBit(d, e, CTL_COUNT_DIRECTION, forward);
    *forward = !*forward;
    return r;
}

static short setField(short d, short e, int shift, unsigned value, short invalid)
{
    ENC(d, e);
    if (value > 3)
        END(invalid);
    enc(b, e)[CONTROL] = (enc(b, e)[CONTROL] & ~(3u << shift)) | value << shift;
    END(SUCCESS);
}
static short getField(short d, short e, int shift, short *value)
{
    ENC(d, e);
    *value = (short)(enc(b, e)[CONTROL] >> shift & 3);
    END(SUCCESS);
}
EXPORT short USB4_SetMultiplier(short d, short e, short m) { return setField(d, e, CTL_MULTIPLIER_SHIFT, (unsigned)m, INVALID_QUADRATURE_MODE); }
EXPORT short USB4_GetMultiplier(short d, short e, short *m) { return getField(d, e, CTL_MULTIPLIER_SHIFT, m); }
EXPORT short USB4_SetCounterMode(short d, short e, uint16_t m) { return setField(d, e, CTL_COUNTER_MODE_SHIFT, m, INVALID_COUNTER_MODE); }
EXPORT short USB4_GetCounterMode(short d, short e, short *m) { return getField(d, e, CTL_COUNTER_MODE_SHIFT, m); }


/* Counts, preset, match and status */

EXPORT short USB4_GetCount(short d, short e, uint32_t *count)
{
    ENC(d, e);
    *count = enc(b, e)[COUNTER];
    END(SUCCESS);
}
EXPORT short USB4_SetCount(short d, short e, uint32_t count)
{
    ENC(d, e);
    enc(b, e)[COUNTER] = count & MAX_COUNT;
    END(SUCCESS);
}
EXPORT short USB4_ResetCount(short d, short e) { return USB4_SetCount(d, e, 0); }
EXPORT short USB4_PresetCount(short d, short e)
{
    ENC(d, e);
    enc(b, e)[COUNTER] = enc(b, e)[PRESET] & MAX_COUNT;
    END(SUCCESS);
}
EXPORT short USB4_SetMatch(short d, short e, uint32_t v)
{
    ENC(d, e);
    enc(b, e)[MATCH] = v;
    END(SUCCESS);
}
EXPORT short USB4_GetMatch(short d, short e, uint16_t *v)
{
    ENC(d, e);
    *v = (uint16_t)enc(b, e)[MATCH];
    END(SUCCESS);
}
EXPORT short USB4_GetStatus(short d, short e, uint32_t *status)
{
    ENC(d, e);
    *status = enc(b, e)[STATUS];
    END(SUCCESS);
}
EXPORT short USB4_GetStatusEx(short d, short e, int *decrease, int *increase, int *index, int *rollunder,
                              int *rollover, int *match, int *zero)
{
    uint32_t s;
    ENC(d, e);
    s = enc(b, e)[STATUS];
    *decrease = (s & ST_RETARD) != 0;
    *increase = (s & ST_ADVANCE) != 0;
    *index = (s & ST_INDEX) != 0;
    *rollunder = (s & ST_BORROW) != 0;
    *rollover = (s & ST_CARRY) != 0;
    *match = (s & ST_MATCH) != 0;
    *zero = (s & ST_ZERO) != 0;
    END(SUCCESS);
}
EXPORT short USB4_ClearCapturedStatus(short d, short e)
{
    ENC(d, e);
    enc(b, e)[STATUS] &= ~ST_LATCHED;
    END(SUCCESS);
}
EXPORT short USB4_GetRPM(short d, short e, float *rpm)
{
    ENC(d, e);
    *rpm = b->rpm[e];
    END(SUCCESS);
}

/* Counts with their time */

static void latch(Board *b)
{
    int e;
    for (e = 0; e < MAX_ENCODERS; e++)
        enc(b, e)[OUTPUT_LATCH] = enc(b, e)[COUNTER];
    b->reg[TIMESTAMP_OUTPUT_LATCH_REGISTER] = stamp(b);
}
static short countsAndTime(short d, uint32_t *counts, uint32_t *time, int latched)
{
    int e;
    DEV(d);
    if (latched)
        latch(b);
    for (e = 0; e < MAX_ENCODERS; e++)
        counts[e] = latched ? enc(b, e)[OUTPUT_LATCH] : enc(b, e)[COUNTER];
    *time = latched ? b->reg[TIMESTAMP_OUTPUT_LATCH_REGISTER] : stamp(b);
    END(SUCCESS);
}
EXPORT short USB4_CaptureTimeAndCounts(short d, uint32_t *c, uint32_t *t) { return countsAndTime(d, c, t, 1); }
EXPORT short USB4_ReadTimeAndCounts(short d, uint32_t *c, uint32_t *t) { return countsAndTime(d, c, t, 1); }
EXPORT short USB4_ReadUnlatchedTimeAndCounts(short d, uint32_t *c, uint32_t *t) { return countsAndTime(d, c, t, 0); }
EXPORT short USB4_TriggerSoftwareCapture(short d)
{
    DEV(d);
    latch(b);
    END(SUCCESS);
}
EXPORT short USB4_ReadOutputLatch(short d, short e, uint32_t *v)
{
    ENC(d, e);
    *v = enc(b, e)[OUTPUT_LATCH];
    END(SUCCESS);
}
EXPORT short USB4_GetTimeStamp(short d, uint32_t *t)
{
    DEV(d);
    *t = stamp(b);
    END(SUCCESS);
}
EXPORT short USB4_ReadTimeStamp(short d, uint32_t *t) { return USB4_GetTimeStamp(d, t); }
EXPORT short USB4_ResetTimeStamp(short d)
{
    DEV(d);
    b->timeZero = ticks();
    END(SUCCESS);
}

/* FIFO buffer */

EXPORT short USB4_EnableFIFOBuffer(short d)
{
    DEV(d);
    b->reg[FIFO_ON_OFF_REGISTER] |= FIFO_ENABLED;
    END(SUCCESS);
}
EXPORT short USB4_DisableFIFOBuffer(short d)
{
    DEV(d);
    b->reg[FIFO_ON_OFF_REGISTER] &= ~FIFO_ENABLED;
    END(SUCCESS);
}
EXPORT short USB4_ClearFIFOBuffer(short d)
{
    DEV(d);
    b->reg[FIFO_BUFFER_COUNT] = 0;
    b->head = 0;
    END(SUCCESS);
}
EXPORT short USB4_GetFIFOBufferCount(short d, uint32_t *n)
{
    DEV(d);
    *n = b->reg[FIFO_BUFFER_COUNT];
    END(SUCCESS);
}
EXPORT int USB4_IsFIFOBufferEmpty(short d, short *result)
{
    Board *b;
    int empty;
    *result = begin(d, &b);
    empty = *result == SUCCESS && b->reg[FIFO_BUFFER_COUNT] == 0;
    pthread_mutex_unlock(&lock);
    return empty;
}
EXPORT int USB4_IsFIFOBufferFull(short d, short *result)
{
    Board *b;
    int full;
    *result = begin(d, &b);
    full = *result == SUCCESS && b->reg[FIFO_BUFFER_COUNT] >= FIFO_MAX_COUNT;
    pthread_mutex_unlock(&lock);
    return full;
}
EXPORT short USB4_ReadFIFOBuffer(short d, int *size, uint32_t *time, uint32_t *c0, uint32_t *c1, uint32_t *c2,
                                 uint32_t *c3, uint8_t *s0, uint8_t *s1, uint8_t *s2, uint8_t *s3, uint8_t *input,
                                 uint8_t *estop, uint32_t *a0, uint32_t *a1, uint32_t *a2, uint32_t *a3,
                                 uint32_t timeout)
{
    int i;
    DEV(d);
    (void)timeout;
    if (*size < 0)
        END(INVALID_PARAMETER);
    if ((uint32_t)*size > b->reg[FIFO_BUFFER_COUNT])
        *size = (int)b->reg[FIFO_BUFFER_COUNT];
    for (i = 0; i < *size; i++) {
        Record *r = pop(b);
        time[i] = r->Time;
        c0[i] = r->Count[0], c1[i] = r->Count[1], c2[i] = r->Count[2], c3[i] = r->Count[3];
        s0[i] = r->Status[0], s1[i] = r->Status[1], s2[i] = r->Status[2], s3[i] = r->Status[3];
        input[i] = r->Input, estop[i] = r->EStop;
        a0[i] = r->ADC[0], a1[i] = r->ADC[1], a2[i] = r->ADC[2], a3[i] = r->ADC[3];
    }
    END(SUCCESS);
}
EXPORT short USB4_ReadFIFOBufferStruct(short d, uint32_t *size, Record *records, uint32_t timeout)
{
    uint32_t i;
    DEV(d);
    (void)timeout;
    if (*size > b->reg[FIFO_BUFFER_COUNT])
        *size = b->reg[FIFO_BUFFER_COUNT];
    for (i = 0; i < *size; i++)
        records[i] = *pop(b);
    END(SUCCESS);
}

/* Acquisition */

EXPORT short USB4_StartAcquisition(short d)
{
    DEV(d);
    b->acqStart = ticks();
    b->taken = 0;
    b->reg[SAMPLING_RATE_COUNTER_REGISTER] = 0;
    b->reg[SAMPLES_REMAINING_TO_COLLECT_REGISTER] = b->reg[SAMPLES_TO_COLLECT_REGISTER];
    b->reg[AQUISITION_CONTROL_REGISTER] |= ACQUIRING;
    END(SUCCESS);
}
EXPORT short USB4_StopAcquisition(short d)
{
    DEV(d);
    b->reg[AQUISITION_CONTROL_REGISTER] &= ~ACQUIRING;
    END(SUCCESS);
}

/* Digital I/O and input triggers */

EXPORT short USB4_ReadInputPortRegister(short d, uint8_t *v)
{
    DEV(d);
    *v = b->input;
    END(SUCCESS);
}
EXPORT short USB4_ReadOutputPortRegister(short d, uint8_t *v)
{
    DEV(d);
    *v = (uint8_t)b->reg[OUTPUT_PORT_REGISTER];
    END(SUCCESS);
}
EXPORT short USB4_WriteOutputPortRegister(short d, uint8_t v)
{
    DEV(d);
    b->reg[OUTPUT_PORT_REGISTER] = v;
    END(SUCCESS);
}
/* OUTPUT_PORT_SETUP_REGISTER: bits 0-4 the pins driven by trigger out, bits 8-15 the signal length
 * code, bit 16 invert output. */
EXPORT short USB4_SetOutputPortConfig(short d, const int *drives, uint8_t lengthCode)
{
    int i;
    DEV(d);
    b->reg[OUTPUT_PORT_SETUP_REGISTER] &= 0x10000u;
    for (i = 0; i < 5; i++)
        b->reg[OUTPUT_PORT_SETUP_REGISTER] |= (drives[i] != 0) << i;
    b->reg[OUTPUT_PORT_SETUP_REGISTER] |= (uint32_t)lengthCode << 8;
    END(SUCCESS);
}
EXPORT short USB4_GetOutputPortConfig(short d, int *drives, uint8_t *lengthCode)
{
    int i;
    DEV(d);
    for (i = 0; i < 5; i++)
        drives[i] = b->reg[OUTPUT_PORT_SETUP_REGISTER] >> i & 1;
    *lengthCode = (uint8_t)(b->reg[OUTPUT_PORT_SETUP_REGISTER] >> 8);
    END(SUCCESS);
}
EXPORT short USB4_SetInvertOutput(short d, int invert)
{
    DEV(d);
    b->reg[OUTPUT_PORT_SETUP_REGISTER] = (b->reg[OUTPUT_PORT_SETUP_REGISTER] & ~0x10000u) | (invert ? 0x10000u : 0);
    END(SUCCESS);
}
EXPORT short USB4_GetInvertOutput(short d, int *invert)
{
    DEV(d);
    *invert = (b->reg[OUTPUT_PORT_SETUP_REGISTER] & 0x10000u) != 0;
    END(SUCCESS);
}
EXPORT short USB4_SetEStopBit(short d, uint8_t v)
{
    DEV(d);
    b->estop = v != 0;
    END(SUCCESS);
}
EXPORT short USB4_GetEStopBit(short d, uint8_t *v)
{
    DEV(d);
    *v = b->estop;
    END(SUCCESS);
}
EXPORT short USB4_SetDigitalInputTriggerConfig(short d, const int *enable, const int *rising)
{
    int i;
    DEV(d);
    b->reg[INPUT_TRIGGER_CONTROL_REGISTER] = 0;
    for (i = 0; i < 8; i++)
        b->reg[INPUT_TRIGGER_CONTROL_REGISTER] |= (enable[i] != 0) << i | (rising[i] != 0) << (8 + i);
    END(SUCCESS);
}
EXPORT short USB4_GetDigitalInputTriggerConfig(short d, int *enable, int *rising)
{
    int i;
    DEV(d);
    for (i = 0; i < 8; i++) {
        enable[i] = b->reg[INPUT_TRIGGER_CONTROL_REGISTER] >> i & 1;
        rising[i] = b->reg[INPUT_TRIGGER_CONTROL_REGISTER] >> (8 + i) & 1;
    }
    END(SUCCESS);
}
EXPORT short USB4_GetDigitalInputTriggerStatus(short d, int *status)
{
    int i;
    DEV(d);
    for (i = 0; i < 8; i++)
        status[i] = b->reg[INPUT_TRIGGER_STATUS_REGISTER] >> i & 1;
    END(SUCCESS);
}
EXPORT short USB4_ClearDigitalInputTriggerStatus(short d)
{
    DEV(d);
    b->reg[INPUT_TRIGGER_STATUS_REGISTER] = 0;
    END(SUCCESS);
}

/* A2D, D2A and PWM */

EXPORT short USB4_GetA2D(short d, short channel, uint16_t *v)
{
    DEV(d);
    if (channel < 0 || channel > 3)
        END(INVALID_A2D_CHANNEL);
    *v = b->adc[channel];
    END(SUCCESS);
}
EXPORT short USB4_SetA2DSamplingFrequency(short d, short f)
{
    DEV(d);
    b->set.a2dFrequency = (uint16_t)f;
    END(SUCCESS);
}
EXPORT short USB4_GetA2DSamplingFrequency(short d, uint16_t *f)
{
    DEV(d);
    *f = b->set.a2dFrequency;
    END(SUCCESS);
}
EXPORT short USB4_SetD2A(short d, short channel, uint16_t v, int updateNow)
{
    DEV(d);
    (void)updateNow;
    if (channel < 0 || channel > 3)
        END(INVALID_D2A_CHANNEL);
    if (v > 0xFFF)
        END(INVALID_D2A_VALUE);
    b->set.d2a[channel] = v;
    END(SUCCESS);
}
EXPORT short USB4_SetD2AControlMode(short d, uint8_t mode)
{
    DEV(d);
    if (mode > 3)
        END(INVALID_D2A_MODE);
    b->reg[D2A_CONTROL_REGISTER] = mode;
    END(SUCCESS);
}
EXPORT short USB4_SetPWMConfig(short d, uint8_t divisor, uint8_t flags)
{
    DEV(d);
    b->set.pwmDivisor = divisor;
    b->set.pwmFlags = flags;
    END(SUCCESS);
}
EXPORT short USB4_GetPWMConfig(short d, uint8_t *divisor, uint8_t *flags)
{
    DEV(d);
    *divisor = b->set.pwmDivisor;
    *flags = b->set.pwmFlags;
    END(SUCCESS);
}
EXPORT short USB4_GetPWM(short d, short channel, uint32_t *width, uint32_t *period)
{
    DEV(d);
    if (channel < 0 || channel > 3)
        END(INVALID_PARAMETER);
    *width = b->reg[PW0_REGISTER + 2 * channel];
    *period = b->reg[PW0_REGISTER + 2 * channel + 1];
    END(SUCCESS);
}

/* Time-based logging */

EXPORT short USB4_SetTimeBasedLogSettings(short d, const uint8_t *trig1, uint8_t trig1And, const uint8_t *trig2,
                                          uint8_t trig2And, const uint8_t *adcTrig, const uint16_t *adcThreshold,
                                          const uint8_t *pwmTrig, const uint32_t *pwmThreshold,
                                          uint8_t encoderChannels, uint32_t samples)
{
    Settings *s;
    DEV(d);
    s = &b->set;
    memcpy(s->trig1, trig1, 8), memcpy(s->trig2, trig2, 8), memcpy(s->adcTrig, adcTrig, 8);
    memcpy(s->adcThreshold, adcThreshold, 16), memcpy(s->pwmTrig, pwmTrig, 8), memcpy(s->pwmThreshold, pwmThreshold, 32);
    s->trig1And = trig1And, s->trig2And = trig2And, s->encoderChannels = encoderChannels, s->logSamples = samples;
    END(SUCCESS);
}
EXPORT short USB4_GetTimeBasedLogSettings(short d, uint8_t *trig1, uint8_t *trig1And, uint8_t *trig2,
                                          uint8_t *trig2And, uint8_t *adcTrig, uint16_t *adcThreshold,
                                          uint8_t *pwmTrig, uint32_t *pwmThreshold, uint8_t *encoderChannels,
                                          uint32_t *samples)
{
    Settings *s;
    DEV(d);
    s = &b->set;
    memcpy(trig1, s->trig1, 8), memcpy(trig2, s->trig2, 8), memcpy(adcTrig, s->adcTrig, 8);
    memcpy(adcThreshold, s->adcThreshold, 16), memcpy(pwmTrig, s->pwmTrig, 8), memcpy(pwmThreshold, s->pwmThreshold, 32);
    *trig1And = s->trig1And, *trig2And = s->trig2And, *encoderChannels = s->encoderChannels, *samples = s->logSamples;
    END(SUCCESS);
}

/* Board information, module address, user EEPROM and parameters */

EXPORT short USB4_GetVersion(short d, uint16_t *v)
{
    DEV(d);
    *v = ID_VERSION;
    END(SUCCESS);
}
EXPORT short USB4_GetDriverBuildNumber(short d, uint8_t *v)
{
    DEV(d);
    *v = ID_DRIVER_BUILD;
    END(SUCCESS);
}
EXPORT short USB4_GetROM_ID(short d, uint8_t *v)
{
    DEV(d);
    *v = ID_ROM_ID;
    END(SUCCESS);
}
EXPORT short USB4_GetFactoryInfo(short d, uint16_t *model, uint16_t *version, uint32_t *serial, uint8_t *month,
                                 uint8_t *day, uint16_t *year)
{
    DEV(d);
    *model = ID_MODEL, *version = ID_VERSION, *serial = ID_SERIAL_BASE + (uint32_t)b->key;
    *month = ID_MONTH, *day = ID_DAY, *year = ID_YEAR;
    END(SUCCESS);
}
EXPORT short USB4_SetModuleAddress(short d, uint8_t address)
{
    int i;
    DEV(d);
    if (address >= MAX_ADDRESSES)
        END(INVALID_MODULE_NUMBER);
    for (i = 0; i < ndev; i++)
        if (&boards[order[i]] != b && boards[order[i]].set.moduleAddress == address)
            END(MODULE_NUMBER_ALREADY_ASSIGNED);
    b->set.moduleAddress = address;
    END(SUCCESS);
}
EXPORT short USB4_GetModuleAddress(short d, uint8_t *address)
{
    DEV(d);
    *address = b->set.moduleAddress;
    END(SUCCESS);
}
static short eeprom(short d, uint8_t start, uint8_t n, uint8_t *data, int write)
{
    DEV(d);
    if (start + n > 256)
        END(INVALID_PARAMETER);
    if (write)
        memcpy(b->eeprom + start, data, n);
    else
        memcpy(data, b->eeprom + start, n);
    END(SUCCESS);
}
EXPORT short USB4_ReadUserEEPROM(short d, uint8_t s, uint8_t n, uint8_t *data) { return eeprom(d, s, n, data, 0); }
EXPORT short USB4_WriteUserEEPROM(short d, uint8_t s, uint8_t n, uint8_t *data) { return eeprom(d, s, n, data, 1); }

EXPORT short USB4_SaveParameters(short d)
{
    DEV(d);
    memcpy(b->savedReg, b->reg, sizeof b->reg);
    b->saved = b->set;
    END(SUCCESS);
}
EXPORT short USB4_ReadSavedParameters(short d)
{
    int r;
    DEV(d);
    for (r = 0; r < NREG; r++)
        if (isParameter(r))
            b->reg[r] = b->savedReg[r];
    b->set = b->saved;
    END(SUCCESS);
}
EXPORT short USB4_RestoreFactoryParameters(short d)
{
    DEV(d);
    factory(b);
    END(SUCCESS);
}
