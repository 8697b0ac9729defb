/* Stand-in for the parts of Windows' user32.dll that the MultiMouse classes call (raw input and the
   low-level mouse hook), built as libuser32.so beside the program. There is no mouse here: the
   stand-in mice (mouse.py) write each movement as a file <n>.input in MULTIMOUSE_DIR (default
   /tmp/multimouse) and post WM_INPUT with lParam n to the window that RegisterRawInputDevices wrote
   to the file "target" there. GetRawInputData and GetRawInputDeviceInfoW read that file back.
   Build: gcc -shared -fPIC -o libuser32.so stubs/user32.c */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define RID_INPUT 0x10000003
#define RIDI_DEVICENAME 0x20000007
#define RIDEV_REMOVE 0x1

typedef struct { uint16_t usage_page, usage; uint32_t flags; void *target; } RAWINPUTDEVICE;
typedef struct { uint32_t type, size; void *device; uintptr_t wparam; } RAWINPUTHEADER;
typedef struct {
    uint16_t flags, pad;
    uint16_t button_flags, button_data;
    uint32_t raw_buttons;
    int32_t last_x, last_y;
    uint32_t extra;
} RAWMOUSE;
typedef struct { RAWINPUTHEADER header; RAWMOUSE mouse; } RAWINPUT;

static void path(char *out, size_t len, const char *name)
{
    const char *dir = getenv("MULTIMOUSE_DIR");
    snprintf(out, len, "%s/%s", dir && *dir ? dir : "/tmp/multimouse", name);
}

/* one movement: "<device id> <dx> <dy> <button flags> <button data>" */
static int read_input(uintptr_t n, char *device, size_t len, RAWMOUSE *m)
{
    char file[4096], name[64], fmt[32];
    FILE *f;
    int dx, dy, flags, data, ok;
    snprintf(name, sizeof name, "%lu.input", (unsigned long)n);
    path(file, sizeof file, name);
    if (!(f = fopen(file, "r"))) return 0;
    snprintf(fmt, sizeof fmt, "%%%zus %%d %%d %%d %%d", len - 1);
    ok = fscanf(f, fmt, device, &dx, &dy, &flags, &data) == 5;
    fclose(f);
    if (ok && m) {
        memset(m, 0, sizeof *m);
        m->last_x = dx;
        m->last_y = dy;
        m->button_flags = (uint16_t)flags;
        m->button_data = (uint16_t)data;
    }
    return ok;
}

int RegisterRawInputDevices(RAWINPUTDEVICE *devices, unsigned count, unsigned size)
{
    char file[4096], dir[4096];
    FILE *f;
    (void)size;
    if (count < 1) return 0;
    path(dir, sizeof dir, "");
    mkdir(dir, 0777);
    path(file, sizeof file, "target");
    if (devices[0].flags & RIDEV_REMOVE) {
        unlink(file);
        return 1;
    }
    if (!(f = fopen(file, "w"))) return 0;
    fprintf(f, "%lu\n", (unsigned long)(uintptr_t)devices[0].target);
    fclose(f);
    return 1;
}

unsigned GetRawInputData(void *raw_input, unsigned command, void *data, unsigned *size, unsigned header_size)
{
    char device[1024];
    RAWINPUT in;
    (void)header_size;
    if (command != RID_INPUT || !read_input((uintptr_t)raw_input, device, sizeof device, &in.mouse)) return (unsigned)-1;
    if (!data) {
        *size = sizeof in;
        return 0;
    }
    if (*size < sizeof in) return (unsigned)-1;
    in.header.type = 0; /* RIM_TYPEMOUSE */
    in.header.size = sizeof in;
    in.header.device = raw_input; /* the device handle leads back to the same movement */
    in.header.wparam = 0;
    memcpy(data, &in, sizeof in);
    return sizeof in;
}

/* the device name in UTF-16, as the W function gives it; size in characters */
int GetRawInputDeviceInfoW(void *device, unsigned command, void *data, unsigned *size)
{
    char name[1024];
    unsigned n, i;
    if (command != RIDI_DEVICENAME || !read_input((uintptr_t)device, name, sizeof name, NULL)) return -1;
    n = strlen(name) + 1;
    if (!data) {
        *size = n;
        return 0;
    }
    if (*size < n) {
        *size = n;
        return -1;
    }
    for (i = 0; i < n; i++) ((uint16_t *)data)[i] = (unsigned char)name[i];
    return n;
}

/* hooks: one low-level mouse hook is accepted and can be removed; nothing here moves a cursor */
static void *hook_proc;

void *SetWindowsHookExW(int id, void *proc, void *module, unsigned thread)
{
    (void)module;
    (void)thread;
    if (id != 14 || !proc) return NULL;
    hook_proc = proc;
    return &hook_proc;
}

int UnhookWindowsHookEx(void *hook)
{
    if (hook != &hook_proc || !hook_proc) return 0;
    hook_proc = NULL;
    return 1;
}

intptr_t CallNextHookEx(void *hook, int code, uintptr_t wparam, intptr_t lparam)
{
    (void)hook;
    (void)code;
    (void)wparam;
    (void)lparam;
    return 0;
}
