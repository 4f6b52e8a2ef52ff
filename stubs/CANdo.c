/*
 * Stand-in for CANdo.dll, the adapter maker's native Windows API DLL, which can't be had here,
 * and a plain stand-in for the adapters and the CAN bus behind it. Built into libCANdo.so, it
 * exports the entries that src/CANdoImport.vb declares, with the same structure layouts.
 *
 * The attached adapters come from CANDO_DEVICES, e.g. "2:1234,1:0456" (HardwareType:SerialNo);
 * unset or empty means none. The bus loops back: a transmitted frame is received by the same
 * adapter. Every frame passes the filters. Timestamps count microseconds from CANdoSetState(1).
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

typedef struct { int HardwareType; int SerialNo; } TCANdoDevice;
typedef struct { int OpenFlag; char Description[20]; int SerialNo; int No; } TCANdoUSB;
typedef struct {
    unsigned char HardwareVersion, SoftwareVersion, Status, BusState;
    unsigned int TimeStamp;
    unsigned char NewFlag;
} TCANdoStatus;
typedef struct {
    unsigned char IDE;
    unsigned int ID;
    unsigned char RTR, DLC, Data[8];
    unsigned int TimeStamp;
} TCANdoCAN;
typedef struct { int WriteIndex, ReadIndex, FullFlag; } TCANdoCANBufferControl;

#define MAX_ADAPTERS 16
#define RING_SLOTS 2048       /* the caller's ring; its control block follows the last slot */
#define BUS_FRAMES 4096       /* frames on the bus that CANdoReceive has not moved yet */
#define STATUS_FRAME_LOST 1   /* a frame found the caller's ring full */
#define CLOCK_HZ 20000000.0

static const char *descriptions[] = { "?", "CANdo", "CANdoISO", "CANdo AUTO" };

typedef struct {
    int type, serial;
    int open, running;
    double bit_rate, started;
    TCANdoCAN bus[BUS_FRAMES];
    int on_bus;
    unsigned char status;
    double bits, load_since;  /* bits sent since the last bus-load request, and its time */
    TCANdoStatus replies[3];  /* replies[n] is the one with NewFlag n + 1 */
    int waiting;              /* bit n set: replies[n] waits for CANdoReceive */
} Adapter;

static Adapter adapters[MAX_ADAPTERS];
static int known;

static double now(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec + t.tv_nsec / 1e9;
}

static unsigned int timestamp(Adapter *a)
{
    return a->running ? (unsigned int)((now() - a->started) * 1e6) : 0;
}

/* The adapter with this number, or NULL when it isn't open. */
static Adapter *open_adapter(int no)
{
    return no >= 0 && no < known && adapters[no].open ? &adapters[no] : NULL;
}

/* The adapter that a handle names, or NULL when that handle isn't open. */
static Adapter *opened(TCANdoUSB *usb)
{
    return usb && usb->OpenFlag ? open_adapter(usb->No) : NULL;
}

static int find(int type, int serial)
{
    int i;
    for (i = 0; i < known; i++)
        if (adapters[i].type == type && adapters[i].serial == serial)
            return i;
    return -1;
}

static void reply(Adapter *a, int flag, int hardware, int software, int status, int bus_state)
{
    TCANdoStatus *r = &a->replies[flag - 1];
    r->HardwareVersion = hardware;
    r->SoftwareVersion = software;
    r->Status = status;
    r->BusState = bus_state;
    r->TimeStamp = timestamp(a);
    r->NewFlag = flag;
    a->waiting |= 1 << (flag - 1);
}

int CANdoGetDevices(TCANdoDevice *devices, unsigned int *count)
{
    const char *list = getenv("CANDO_DEVICES");
    unsigned int found = 0;
    int type, serial, used, i;
    while (list && sscanf(list, " %d:%d%n", &type, &serial, &used) == 2) {
        i = find(type, serial);
        if (i < 0 && known < MAX_ADAPTERS) {
            i = known++;
            adapters[i].type = type;
            adapters[i].serial = serial;
        }
        if (i >= 0 && found < *count) {
            devices[found].HardwareType = type;
            devices[found].SerialNo = serial;
            found++;
        }
        list = strchr(list + used, ',');
        if (list)
            list++;
    }
    *count = found;
    return 0;
}

int CANdoOpenDevice(TCANdoUSB *usb, TCANdoDevice *device)
{
    int i = find(device->HardwareType, device->SerialNo);
    Adapter *a;
    if (i < 0 || adapters[i].open)
        return 1;
    a = &adapters[i];
    a->open = 1;
    a->running = 0;
    a->on_bus = 0;
    a->status = 0;
    a->waiting = 0;
    usb->OpenFlag = 1;
    strcpy(usb->Description, descriptions[a->type >= 1 && a->type <= 3 ? a->type : 0]);
    usb->SerialNo = a->serial;
    usb->No = i;
    return 0;
}

int CANdoClose(TCANdoUSB *usb)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    a->open = a->running = 0;
    usb->OpenFlag = 0;
    return 0;
}

int CANdoSetBaudRate(TCANdoUSB *usb, unsigned char sjw, unsigned char brp, unsigned char phseg1,
                     unsigned char phseg2, unsigned char propseg, unsigned char sam)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    a->bit_rate = CLOCK_HZ / (2 * (brp + 1)) / (1 + (propseg + 1) + (phseg1 + 1) + (phseg2 + 1));
    return 0;
}

int CANdoSetMode(TCANdoUSB *usb, unsigned char mode)
{
    return opened(usb) ? 0 : 1;
}

int CANdoSetFilters(TCANdoUSB *usb, unsigned int rx1_mask, unsigned char rx1_ide1, unsigned int rx1_filter1,
                    unsigned char rx1_ide2, unsigned int rx1_filter2, unsigned int rx2_mask,
                    unsigned char rx2_ide1, unsigned int rx2_filter1, unsigned char rx2_ide2,
                    unsigned int rx2_filter2, unsigned char rx2_ide3, unsigned int rx2_filter3,
                    unsigned char rx2_ide4, unsigned int rx2_filter4)
{
    return opened(usb) ? 0 : 1;
}

int CANdoFlushBuffers(TCANdoUSB *usb)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    a->on_bus = 0;
    return 0;
}

int CANdoSetState(TCANdoUSB *usb, unsigned char state)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    a->running = state == 1;
    a->started = a->load_since = now();
    a->bits = 0;
    return 0;
}

int CANdoRequestStatus(TCANdoUSB *usb)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    reply(a, 1, 0, 0, a->status, 0);
    return 0;
}

/* The stand-in adapter's own date of manufacture: 01/12/26. */
int CANdoRequestDateStatus(TCANdoUSB *usb)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    reply(a, 2, 0, 1, 12, 26);
    return 0;
}

/* The bits sent since the last request over those the set bit rate carries in the time passed. */
int CANdoRequestBusLoadStatus(TCANdoUSB *usb)
{
    Adapter *a = opened(usb);
    double t = now(), tenths = 0;
    if (!a)
        return 1;
    if (a->bit_rate > 0 && t > a->load_since)
        tenths = a->bits * 1000 / ((t - a->load_since) * a->bit_rate);
    if (tenths > 1000)
        tenths = 1000;
    reply(a, 3, (int)tenths / 10, (int)tenths % 10, 0, 0);
    a->bits = 0;
    a->load_since = t;
    return 0;
}

int CANdoClearStatus(TCANdoUSB *usb)
{
    Adapter *a = opened(usb);
    if (!a)
        return 1;
    a->status = 0;
    return 0;
}

int CANdoReceive(TCANdoUSB *usb, TCANdoCAN *ring, TCANdoStatus *status)
{
    Adapter *a = opened(usb);
    TCANdoCANBufferControl *control = (TCANdoCANBufferControl *)(ring + RING_SLOTS);
    int i;
    if (!a)
        return 1;
    for (i = 0; i < a->on_bus; i++) {
        if (control->FullFlag) {
            a->status |= STATUS_FRAME_LOST;
            continue;
        }
        ring[control->WriteIndex] = a->bus[i];
        control->WriteIndex = (control->WriteIndex + 1) % RING_SLOTS;
        control->FullFlag = control->WriteIndex == control->ReadIndex;
    }
    a->on_bus = 0;
    for (i = 0; i < 3; i++)
        if (a->waiting & (1 << i)) {
            *status = a->replies[i];
            a->waiting &= ~(1 << i);
            break;
        }
    return 0;
}

int CANdoTransmit(TCANdoUSB *usb, unsigned char ide, unsigned int id, unsigned char rtr, unsigned char dlc,
                  const unsigned char *data, unsigned char buffer_no, unsigned char repeat_time)
{
    Adapter *a = opened(usb);
    TCANdoCAN frame = { 0 };
    int bytes = rtr ? 0 : (dlc < 8 ? dlc : 8);
    if (!a || !a->running)
        return 1;
    frame.IDE = ide;
    frame.ID = id;
    frame.RTR = rtr;
    frame.DLC = dlc;
    memcpy(frame.Data, data, bytes);
    frame.TimeStamp = timestamp(a);
    /* Bits of a data or remote frame without stuffing: 47 standard, 67 extended, plus data. */
    a->bits += (ide ? 67 : 47) + 8 * bytes;
    if (a->on_bus < BUS_FRAMES)
        a->bus[a->on_bus++] = frame;
    else
        a->status |= STATUS_FRAME_LOST;
    return 0;
}

int CANdoGetPID(int no, char *pid)
{
    Adapter *a = open_adapter(no);
    if (!a)
        return 1;
    sprintf(pid, "%04x", 0xcd00 + a->type);
    return 0;
}

/* The stand-in's own versions, in tenths. */
int CANdoGetVersion(unsigned int *api, unsigned int *usb, unsigned int *driver)
{
    *api = 12;
    *usb = 11;
    *driver = 10;
    return 0;
}
