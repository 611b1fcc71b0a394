/*
 * Stand-in for alrevia32.dll, the Windows driver of the AlreVia devices: neither the devices nor
 * their driver can be had here. Mono loads this libalrevia32.so for "alrevia32.dll". It keeps one
 * plain device in memory per configured device number and never shows a dialog (msg is ignored).
 *  - Configured devices: environment variable ALREVIA_DEVICES, numbers separated by commas,
 *    decimal or 0x-hex, e.g. ALREVIA_DEVICES=1,0x150.
 *  - Boot: the boot file must exist; the digits before its extension give the processor
 *    (alrevia11.btl: T11, adwins9.btl: T9, alrevia121.btl: T12.1). Booting clears the device.
 *  - Par_1..Par_80, and at Par index -90 + n the delay of process n; FPar_1..FPar_80;
 *    Data_1..Data_255 as arrays whose length grows with Set_Data (the packed reads read them as
 *    Get_Data does).
 *  - Processes: ADBload copies the file into the program memory (process number from the last
 *    character of the file name: 1..9, 0 = 10, A..F = 11..16), ADB_Start starts a loaded one,
 *    ADB_Stop stops it;
 *    each running process adds 10 % workload.
 *  - Every memory type of the processor has 1 MiB; loaded processes take from the program memory.
 *  - The last error code (ADGetErrorCode) and its text; debug mode logs each call to a file.
 *  - Boot and process file names may be Windows paths: backslashes are read as slashes.
 * Only the functions that ADCANdb and the AlreVia library call are exported, with their signatures.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stddef.h>

#define MAX_DEVICES 16
#define MAX_PAR 80
#define MAX_DATA 255
#define MAX_PROCESS 16
#define MEM_BYTES (1 << 20)

enum { E_NODEVICE = 1, E_BOOTFILE = 10, E_PROCESSOR, E_NOTBOOTED, E_PARINDEX, E_PROCESSFILE,
       E_PROCESSNO, E_MEMORY, E_NOTLOADED, E_DATANO, E_DATARANGE, E_DATATYPE, E_MEMTYPE, E_ADDRESS };

static const char *error_texts[] = {
  [0] = "No error.",
  [E_NODEVICE] = "No device answers under this device number.",
  [E_BOOTFILE] = "The boot file was not found.",
  [E_PROCESSOR] = "The boot file is for no known processor.",
  [E_NOTBOOTED] = "The device is not booted.",
  [E_PARINDEX] = "The parameter number is out of range.",
  [E_PROCESSFILE] = "The process file was not found.",
  [E_PROCESSNO] = "The process file name gives no process number.",
  [E_MEMORY] = "Not enough free memory for the process.",
  [E_NOTLOADED] = "The process is not loaded.",
  [E_DATANO] = "The data number is out of range.",
  [E_DATARANGE] = "The data index is out of range.",
  [E_DATATYPE] = "The data type is not valid.",
  [E_MEMTYPE] = "The processor has no memory of this type.",
  [E_ADDRESS] = "The memory address is out of range.",
};

typedef struct {
  short number;                  /* device number; 0: slot free */
  int processor;                 /* processor code as ADProzessorTyp returns it; 0: not booted */
  int par[MAX_PAR + 1];
  int delay[MAX_PROCESS + 1];    /* process delays, Par index -90 + process number */
  float fpar[MAX_PAR + 1];
  double *data[MAX_DATA + 1];
  int data_length[MAX_DATA + 1];
  char loaded[MAX_PROCESS + 1], running[MAX_PROCESS + 1];
  unsigned char *memory;         /* program memory, MEM_BYTES */
  int memory_used;
} device;

static device devices[MAX_DEVICES];
static int last_error;
static int debug_on, debug_max;
static char debug_path[256];
static int references;

__attribute__((constructor)) static void loaded(void) { references++; }

/* Starts each exported call: clears the last error and logs the call in debug mode. */
static void begin(const char *name, int deviceno)
{
  FILE *f;
  last_error = 0;
  if (debug_on && debug_path[0] && (f = fopen(debug_path, "a"))) {
    fseek(f, 0, SEEK_END);
    if (ftell(f) < debug_max) fprintf(f, "%s %d\n", name, deviceno);
    fclose(f);
  }
}

static int fail(int code) { last_error = code; return -1; }

/* Opens a boot or process file; the programs build these names with backslashes. */
static FILE *open_file(const char *filename)
{
  char path[4096], *p;
  snprintf(path, sizeof path, "%s", filename);
  for (p = path; *p; p++) if (*p == '\\') *p = '/';
  return fopen(path, "rb");
}

/* The configured device numbers from ALREVIA_DEVICES. */
static int known_numbers(short *numbers)
{
  const char *s = getenv("ALREVIA_DEVICES");
  char *end;
  int n = 0;
  while (s && *s && n < MAX_DEVICES) {
    long v = strtol(s, &end, 0);
    if (end == s) { s++; continue; }
    numbers[n++] = (short)v;
    s = end;
  }
  return n;
}

static device *find(short deviceno)
{
  short numbers[MAX_DEVICES];
  int n = known_numbers(numbers), i;
  for (i = 0; i < n && numbers[i] != deviceno; i++) ;
  if (i < n) {
    for (i = 0; i < MAX_DEVICES; i++) if (devices[i].number == deviceno) return &devices[i];
    for (i = 0; i < MAX_DEVICES; i++)
      if (devices[i].number == 0) { devices[i].number = deviceno; return &devices[i]; }
  }
  last_error = E_NODEVICE;
  return NULL;
}

static device *booted(short deviceno)
{
  device *d = find(deviceno);
  if (d && !d->processor) { last_error = E_NOTBOOTED; return NULL; }
  return d;
}

/* Processor code from the digits before the extension of the boot file name. */
static int processor_of(const char *filename)
{
  const char *dot = strrchr(filename, '.'), *p;
  if (!dot) dot = filename + strlen(filename);
  for (p = dot; p > filename && p[-1] >= '0' && p[-1] <= '9'; p--) ;
  switch (atoi(p)) {
  case 2: return 2;
  case 4: return 4;
  case 5: return 146;
  case 8: return 8;
  case 9: return 1000;
  case 10: return 1010;
  case 11: return 1011;
  case 12: return 1012;
  case 121: return 10121;
  }
  return 0;
}

/* Bytes of the unit AD_Memory_all counts in; 0 where the processor lacks the memory type. */
static int memory_unit(int processor, int typ)
{
  switch (processor) {
  case 2: case 4: case 146: case 8: return typ == 0;
  case 1000: case 1010: return typ == 1 ? 6 : (typ == 3 || typ == 4) ? 4 : 0;
  case 1011: return typ >= 1 && typ <= 4 ? 4 : 0;
  default: return typ == 5 || typ == 6 ? 1024 : 0;
  }
}

/* Memory type the processes are loaded into. */
static int program_memory(int processor)
{
  return processor < 1000 ? 0 : processor == 1012 || processor == 10121 ? 5 : 1;
}

static int free_bytes(device *d, int typ)
{
  if (!memory_unit(d->processor, typ)) return fail(E_MEMTYPE);
  return MEM_BYTES - (typ == program_memory(d->processor) ? d->memory_used : 0);
}

int ADGetErrorCode(void) { return last_error; }

int ADGetErrorText(int code, char *text, int length)
{
  const char *t = code >= 0 && code < (int)(sizeof error_texts / sizeof *error_texts) && error_texts[code]
                  ? error_texts[code] : "Unknown error.";
  if (length <= 0) return 0;
  snprintf(text, length, "%s", t);
  return (int)strlen(text) + 1;
}

unsigned short Get_Known_Deviceno(short *adressen, int *Anzahl)
{
  short numbers[MAX_DEVICES];
  int n, i;
  begin("Get_Known_Deviceno", 0);
  n = known_numbers(numbers);
  for (i = 0; adressen && i < n && i < *Anzahl; i++) adressen[i] = numbers[i];
  *Anzahl = n;
  return 0;
}

int ADboot(const char *filename, short DeviceNo, int iboardsize, short msg)
{
  device *d;
  FILE *f;
  int processor, i;
  begin("ADboot", DeviceNo);
  if (!(d = find(DeviceNo))) return 0;
  if (!filename || !(f = open_file(filename))) return fail(E_BOOTFILE), 0;
  fclose(f);
  if (!(processor = processor_of(filename))) return fail(E_PROCESSOR), 0;
  for (i = 0; i <= MAX_DATA; i++) free(d->data[i]);
  free(d->memory);
  memset((char *)d + offsetof(device, processor), 0, sizeof *d - offsetof(device, processor));
  d->memory = calloc(1, MEM_BYTES);
  d->processor = processor;
  return 8000;
}

short ADTest_Version(short DeviceNo, short msg)
{
  device *d;
  begin("ADTest_Version", DeviceNo);
  if (!(d = find(DeviceNo))) return 3;
  if (!d->processor) return fail(E_NOTBOOTED), 3;
  return 0;
}

short ADProzessorTyp(short DeviceNo)
{
  device *d;
  begin("ADProzessorTyp", DeviceNo);
  return (d = booted(DeviceNo)) ? (short)d->processor : 0;
}

short AD_Workload(short Priority, short DeviceNo)
{
  device *d;
  int i, load = 0;
  begin("AD_Workload", DeviceNo);
  if (!(d = booted(DeviceNo))) return 0;
  for (i = 1; i <= MAX_PROCESS; i++) load += d->running[i] ? 10 : 0;
  return load > 100 ? 100 : load;
}

int AD_Memory(short DeviceNo)
{
  device *d;
  begin("AD_Memory", DeviceNo);
  return (d = booted(DeviceNo)) ? free_bytes(d, 0) : 0;
}

int AD_Memory_all_byte(short typ, short DeviceNo)
{
  device *d;
  begin("AD_Memory_all_byte", DeviceNo);
  return (d = booted(DeviceNo)) ? free_bytes(d, typ) : 0;
}

int AD_Memory_all(short typ, short DeviceNo)
{
  device *d;
  int bytes;
  begin("AD_Memory_all", DeviceNo);
  if (!(d = booted(DeviceNo)) || (bytes = free_bytes(d, typ)) < 0) return 0;
  return bytes / memory_unit(d->processor, typ);
}

int Get_Processor_Info(int *maxMem, int *processorId, short DeviceNo)
{
  device *d;
  begin("Get_Processor_Info", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  *maxMem = MEM_BYTES;
  *processorId = d->processor;
  return 0;
}

/* Reads count 32-bit words of the program memory from word address on. */
short Get_Memory_DSP(int address, int count, int *arr, short DeviceNo)
{
  device *d;
  begin("Get_Memory_DSP", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (address < 0 || count < 0 || address + count > MEM_BYTES / 4) return fail(E_ADDRESS);
  memcpy(arr, d->memory + 4 * address, 4 * (size_t)count);
  return 0;
}

/* The Par slot of index np: Par_1..Par_80, or the delay of process np + 90. */
static int *par_slot(device *d, short np)
{
  if (np >= 1 && np <= MAX_PAR) return &d->par[np];
  if (np + 90 >= 1 && np + 90 <= MAX_PROCESS) return &d->delay[np + 90];
  return NULL;
}

int Get_ADBPar(short np, short DeviceNo)
{
  device *d;
  int *slot;
  begin("Get_ADBPar", DeviceNo);
  if (!(d = booted(DeviceNo))) return 0;
  if (!(slot = par_slot(d, np))) return fail(E_PARINDEX), 0;
  return *slot;
}

short Set_ADBPar(short np, int value, short DeviceNo)
{
  device *d;
  int *slot;
  begin("Set_ADBPar", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (!(slot = par_slot(d, np))) return fail(E_PARINDEX);
  *slot = value;
  return 0;
}

/* Par_Start .. Par_Start+Count-1 into arr. */
short Get_ADBPar_All(short Start, short Count, int *arr, short DeviceNo)
{
  device *d;
  int i;
  begin("Get_ADBPar_All", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (Start < 1 || Count < 0 || Start + Count - 1 > MAX_PAR) return fail(E_PARINDEX);
  for (i = 0; i < Count; i++) arr[i] = d->par[Start + i];
  return 0;
}

float Get_ADBFPar(short np, short DeviceNo)
{
  device *d;
  begin("Get_ADBFPar", DeviceNo);
  if (!(d = booted(DeviceNo))) return 0;
  if (np < 1 || np > MAX_PAR) return fail(E_PARINDEX), 0;
  return d->fpar[np];
}

short Set_ADBFPar(short np, float value, short DeviceNo)
{
  device *d;
  begin("Set_ADBFPar", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (np < 1 || np > MAX_PAR) return fail(E_PARINDEX);
  d->fpar[np] = value;
  return 0;
}

/* FPar_Start .. FPar_Start+Count-1 into arr. */
short Get_ADBFPar_All(short Start, short Count, float *arr, short DeviceNo)
{
  device *d;
  int i;
  begin("Get_ADBFPar_All", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (Start < 1 || Count < 0 || Start + Count - 1 > MAX_PAR) return fail(E_PARINDEX);
  for (i = 0; i < Count; i++) arr[i] = d->fpar[Start + i];
  return 0;
}

short ADBload(const char *filename, short DeviceNo, short msg)
{
  device *d;
  FILE *f;
  long size;
  int np = 0;
  char last;
  begin("ADBload", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  last = filename && *filename ? filename[strlen(filename) - 1] : ' ';
  if (last >= '1' && last <= '9') np = last - '0';
  else if (last == '0') np = 10;
  else if ((last | 0x20) >= 'a' && (last | 0x20) <= 'f') np = (last | 0x20) - 'a' + 11;
  if (!np) return fail(E_PROCESSNO);
  if (!(f = open_file(filename))) return fail(E_PROCESSFILE);
  fseek(f, 0, SEEK_END);
  size = ftell(f);
  rewind(f);
  if (size > MEM_BYTES - d->memory_used) { fclose(f); return fail(E_MEMORY); }
  d->memory_used += (int)fread(d->memory + d->memory_used, 1, (size_t)size, f);
  d->memory_used = (d->memory_used + 3) & ~3;
  fclose(f);
  d->loaded[np] = 1;
  d->running[np] = 0;
  return 0;
}

short ADB_Start(short np, short DeviceNo)
{
  device *d;
  begin("ADB_Start", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (np < 1 || np > MAX_PROCESS || !d->loaded[np]) return fail(E_NOTLOADED);
  d->running[np] = 1;
  return 0;
}

short ADB_Stop(short np, short DeviceNo)
{
  device *d;
  begin("ADB_Stop", DeviceNo);
  if (!(d = booted(DeviceNo))) return -1;
  if (np < 1 || np > MAX_PROCESS || !d->loaded[np]) return fail(E_NOTLOADED);
  d->running[np] = 0;
  return 0;
}

int Get_Data_Length(short nr, short DeviceNo)
{
  device *d;
  begin("Get_Data_Length", DeviceNo);
  if (!(d = booted(DeviceNo))) return 0;
  if (nr < 1 || nr > MAX_DATA) return fail(E_DATANO), 0;
  return d->data_length[nr];
}

/* Common checks of Get_Data and Set_Data; typ 1 short, 2 long, 5 float, 6 double. */
static device *data_call(const char *name, short typ, short nr, int Start, int Count, short DeviceNo)
{
  device *d;
  begin(name, DeviceNo);
  if (!(d = booted(DeviceNo))) return NULL;
  if (nr < 1 || nr > MAX_DATA) return fail(E_DATANO), NULL;
  if (typ != 1 && typ != 2 && typ != 5 && typ != 6) return fail(E_DATATYPE), NULL;
  if (Start < 1 || Count < 0) return fail(E_DATARANGE), NULL;
  return d;
}

short Set_Data(void *arr, short typ, short nr, int Start, int Count, short DeviceNo)
{
  device *d = data_call("Set_Data", typ, nr, Start, Count, DeviceNo);
  int i, end = Start + Count - 1;
  if (!d) return -1;
  if (end > d->data_length[nr]) {
    d->data[nr] = realloc(d->data[nr], (size_t)(end + 1) * sizeof(double));
    for (i = d->data_length[nr] + 1; i <= end; i++) d->data[nr][i] = 0;
    d->data_length[nr] = end;
  }
  for (i = 0; i < Count; i++)
    d->data[nr][Start + i] = typ == 1 ? ((short *)arr)[i] : typ == 2 ? ((int *)arr)[i]
                           : typ == 5 ? ((float *)arr)[i] : ((double *)arr)[i];
  return 0;
}

short Get_Data(void *arr, short typ, short nr, int Start, int Count, short DeviceNo)
{
  device *d = data_call("Get_Data", typ, nr, Start, Count, DeviceNo);
  int i;
  if (!d) return -1;
  if (Start + Count - 1 > d->data_length[nr]) return fail(E_DATARANGE);
  for (i = 0; i < Count; i++) {
    double v = d->data[nr][Start + i];
    if (typ == 1) ((short *)arr)[i] = (short)v;
    else if (typ == 2) ((int *)arr)[i] = (int)v;
    else if (typ == 5) ((float *)arr)[i] = (float)v;
    else ((double *)arr)[i] = v;
  }
  return 0;
}

short Get_Data_packedS(void *arr, short typ, short nr, int Start, int Count, short DeviceNo) { return Get_Data(arr, typ, nr, Start, Count, DeviceNo); }
short Get_Data_packedI(void *arr, short typ, short nr, int Start, int Count, short DeviceNo) { return Get_Data(arr, typ, nr, Start, Count, DeviceNo); }
short Get_Data_packedF(void *arr, short typ, short nr, int Start, int Count, short DeviceNo) { return Get_Data(arr, typ, nr, Start, Count, DeviceNo); }
short Get_Data_packedD(void *arr, short typ, short nr, int Start, int Count, short DeviceNo) { return Get_Data(arr, typ, nr, Start, Count, DeviceNo); }

/* Debug mode: -2 already on, -1 path longer than 255 characters, -4 maxSize below 1000. */
int DebugMode_On(const char *path, int maxSize)
{
  if (debug_on) return -2;
  if (path && strlen(path) > 255) return -1;
  if (maxSize < 1000) return -4;
  snprintf(debug_path, sizeof debug_path, "%s", path ? path : "");
  debug_max = maxSize;
  debug_on = 1;
  return 0;
}

void DebugMode_Off(void) { debug_on = 0; }

/* Number of times the driver is loaded in this process. */
int Get_Reference_Count(void) { return references; }
