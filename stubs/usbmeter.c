/* Stand-in for USBMeter.dll, the vendor's Windows library for the USBRH USB sensor (SL_USBRH driver).
   It finds one sensor, "USBRH-0", whose temperature and humidity are read from the file named by
   USBMETER_SENSOR (default usbmeter.txt in the current folder: "<t> <h>"), and appends each LED and
   heater call to the file named by USBMETER_LOG (default usbmeter.log). Mono reaches it through the
   dllmap in JalsaTroTempDriver.dll.config. Build: gcc -shared -fPIC -o libusbmeter.so stubs/usbmeter.c */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static const char *env(const char *name, const char *fallback)
{
    const char *v = getenv(name);
    return v && *v ? v : fallback;
}

static void record(const char *what, const char *dev, int a, int b)
{
    FILE *f = fopen(env("USBMETER_LOG", "usbmeter.log"), "a");
    if (!f) return;
    fprintf(f, "%s %s %d %d\n", what, dev ? dev : "", a, b);
    fclose(f);
}

char *GetVers(const char *dev)
{
    (void)dev;
    return strdup("1.00");
}

char *FindUSB(int *index)
{
    return strdup(*index == 0 ? "USBRH-0" : "");
}

int GetTempHumidTrue(const char *dev, double *temp, double *humid)
{
    FILE *f;
    int ok;
    if (!dev || strcmp(dev, "USBRH-0") != 0) return -1;
    f = fopen(env("USBMETER_SENSOR", "usbmeter.txt"), "r");
    if (!f) return -1;
    ok = fscanf(f, "%lf %lf", temp, humid) == 2;
    fclose(f);
    return ok ? 0 : -1;
}

int GetTempHumid(const char *dev, double *temp, double *humid)
{
    return GetTempHumidTrue(dev, temp, humid);
}

int ControlIO(const char *dev, int port, int val)
{
    record("ControlIO", dev, port, val);
    return 0;
}

int SetHeater(const char *dev, int val)
{
    record("SetHeater", dev, val, 0);
    return 0;
}
