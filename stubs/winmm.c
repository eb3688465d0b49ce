/* Stand-in for the winmm MIDI functions that CadenzoDLL's CMidi calls, for Mono on Linux.
 * Not Windows and no sound: one output device, a stand-in synthesizer that appends every short
 * message it is sent as a line of hex bytes ("90 3C 64") to the file named by WINMM_STUB_OUT;
 * one input device, a stand-in keyboard that, once started, watches the file named by
 * WINMM_STUB_IN and hands each line of hex bytes appended to it to the callback from its own
 * thread. Build: gcc -shared -fPIC -o libwinmm.so winmm.c -lpthread */
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define MMSYSERR_BADDEVICEID 2
#define MMSYSERR_INVALHANDLE 5
#define MIM_DATA 0x3C3

typedef void (*MidiInProc)(void *h, unsigned int msg, uintptr_t inst, uintptr_t p1, uintptr_t p2);

typedef struct { unsigned short wMid, wPid; unsigned int vDriverVersion; char szPname[32];
                 unsigned int dwSupport; } MIDIINCAPSA;
typedef struct { unsigned short wMid, wPid; unsigned int vDriverVersion; char szPname[32];
                 unsigned short wTechnology, wVoices, wNotes, wChannelMask;
                 unsigned int dwSupport; } MIDIOUTCAPSA;

typedef struct {
    MidiInProc callback;
    uintptr_t instance;
    pthread_t thread;
    volatile int running;
} MidiIn;

unsigned int midiInGetNumDevs(void) { return 1; }
unsigned int midiOutGetNumDevs(void) { return 1; }

unsigned int midiInGetDevCapsA(uintptr_t id, MIDIINCAPSA *caps, unsigned int size)
{
    if (id != 0) return MMSYSERR_BADDEVICEID;
    if (caps == NULL || size < sizeof(MIDIINCAPSA)) return MMSYSERR_INVALHANDLE;
    memset(caps, 0, sizeof(MIDIINCAPSA));
    strcpy(caps->szPname, "Stand-in Keyboard");
    return 0;
}

unsigned int midiOutGetDevCapsA(uintptr_t id, MIDIOUTCAPSA *caps, unsigned int size)
{
    if (id != 0 && id != (uintptr_t)-1) return MMSYSERR_BADDEVICEID;
    if (caps == NULL || size < sizeof(MIDIOUTCAPSA)) return MMSYSERR_INVALHANDLE;
    memset(caps, 0, sizeof(MIDIOUTCAPSA));
    strcpy(caps->szPname, "Stand-in Synthesizer");
    caps->wVoices = 32;
    caps->wNotes = 32;
    caps->wChannelMask = 0xFFFF;
    return 0;
}

unsigned int midiOutOpen(void **handle, unsigned int id, uintptr_t cb, uintptr_t inst, unsigned int flags)
{
    (void)cb; (void)inst; (void)flags;
    if (id != 0 && id != (unsigned int)-1) return MMSYSERR_BADDEVICEID;
    *handle = malloc(1);
    return 0;
}

unsigned int midiOutShortMsg(void *handle, unsigned int msg)
{
    const char *path = getenv("WINMM_STUB_OUT");
    unsigned int status = msg & 0xFF;
    FILE *f;
    if (handle == NULL) return MMSYSERR_INVALHANDLE;
    if (path == NULL || (f = fopen(path, "a")) == NULL) return 0;
    if (status >= 0xC0 && status <= 0xDF)
        fprintf(f, "%02X %02X\n", status, (msg >> 8) & 0xFF);
    else
        fprintf(f, "%02X %02X %02X\n", status, (msg >> 8) & 0xFF, (msg >> 16) & 0xFF);
    fclose(f);
    return 0;
}

unsigned int midiOutClose(void *handle)
{
    if (handle == NULL) return MMSYSERR_INVALHANDLE;
    free(handle);
    return 0;
}

unsigned int midiInOpen(void **handle, unsigned int id, uintptr_t cb, uintptr_t inst, unsigned int flags)
{
    MidiIn *in;
    (void)flags;
    if (id != 0) return MMSYSERR_BADDEVICEID;
    in = calloc(1, sizeof(MidiIn));
    in->callback = (MidiInProc)cb;
    in->instance = inst;
    *handle = in;
    return 0;
}

/* Reads the lines appended to WINMM_STUB_IN after the start and sends each as MIM_DATA. */
static void *keyboard(void *arg)
{
    MidiIn *in = arg;
    const char *path = getenv("WINMM_STUB_IN");
    char line[256];
    long pos = 0;
    FILE *f;
    if (path == NULL) return NULL;
    if ((f = fopen(path, "a")) != NULL) { fseek(f, 0, SEEK_END); pos = ftell(f); fclose(f); }
    while (in->running) {
        if ((f = fopen(path, "r")) != NULL) {
            fseek(f, 0, SEEK_END);
            if (ftell(f) < pos) pos = 0;
            fseek(f, pos, SEEK_SET);
            while (in->running && fgets(line, sizeof line, f) != NULL && strchr(line, '\n') != NULL) {
                unsigned int b[3] = {0, 0, 0};
                int n = sscanf(line, "%x %x %x", &b[0], &b[1], &b[2]);
                pos = ftell(f);
                if (n > 0 && in->callback != NULL)
                    in->callback(in, MIM_DATA, in->instance,
                                 (b[0] & 0xFF) | (b[1] & 0xFF) << 8 | (b[2] & 0xFF) << 16, 0);
            }
            fclose(f);
        }
        usleep(5000);
    }
    return NULL;
}

unsigned int midiInStart(void *handle)
{
    MidiIn *in = handle;
    if (in == NULL) return MMSYSERR_INVALHANDLE;
    if (in->running) return 0;
    in->running = 1;
    pthread_create(&in->thread, NULL, keyboard, in);
    return 0;
}

unsigned int midiInStop(void *handle)
{
    MidiIn *in = handle;
    if (in == NULL) return MMSYSERR_INVALHANDLE;
    if (in->running) {
        in->running = 0;
        pthread_join(in->thread, NULL);
    }
    return 0;
}

unsigned int midiInClose(void *handle)
{
    if (handle == NULL) return MMSYSERR_INVALHANDLE;
    midiInStop(handle);
    free(handle);
    return 0;
}
