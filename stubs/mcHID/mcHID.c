/* Stand-in for mcHID.dll, the Windows HID library, and for the USB devices behind it.
 *
 * The devices live in the folder named by the environment variable MCHID_DEVICES. Each
 * sub-folder named <VendorID>-<ProductID> in decimal is a plugged-in device: making it plugs
 * the device in, removing it unplugs it. Each line appended to its file "in" is one input
 * report of up to 32 byte values in decimal (report ID 0, missing bytes 0); each output report
 * written to it is appended to its file "out" as one line of its 32 data bytes.
 *
 * Connect watches that folder from a thread of its own and posts the notifications to the
 * window with Windows Forms' own PostMessage, called through Mono's embedding API. */
#include <dirent.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define REPORT_SIZE 32 /* data bytes after the report ID */
#define MAX_DEVICES 1024
#define MAX_QUEUED 64
#define WM_HID_EVENT (0x8000 + 200)
enum { NOTIFY_PLUGGED = 1, NOTIFY_UNPLUGGED, NOTIFY_CHANGED, NOTIFY_READ };

/* Mono's embedding API, exported by the mono executable that runs the program. */
void *mono_domain_get(void);
void *mono_thread_attach(void *domain);
void mono_thread_detach(void *thread);
void *mono_threads_enter_gc_safe_region(void **stackdata);
void mono_threads_exit_gc_safe_region(void *cookie, void **stackdata);
void *mono_threads_enter_gc_unsafe_region(void **stackdata);
void mono_threads_exit_gc_unsafe_region(void *cookie, void **stackdata);
void *mono_image_loaded(const char *name);
void *mono_class_from_name(void *image, const char *name_space, const char *name);
void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);

struct device {
    int vid, pid, present, notify;
    long taken; /* bytes of "in" already read */
    unsigned char queue[MAX_QUEUED][REPORT_SIZE + 1];
    int first, count;
};

/* A device's handle is its index + 1; each plug-in gets a new one. */
static struct device devices[MAX_DEVICES];
static int device_count;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static pthread_t watcher;
static volatile int running;
static intptr_t host_window;
static void *post_message, *domain;
static char folder[4096];

static void post(int event, int handle)
{
    int msg = WM_HID_EVENT;
    intptr_t wparam = event, lparam = handle;
    void *args[] = { &host_window, &msg, &wparam, &lparam };
    void *exc = NULL, *stackdata;
    void *cookie = mono_threads_enter_gc_unsafe_region(&stackdata);
    mono_runtime_invoke(post_message, NULL, args, &exc);
    mono_threads_exit_gc_unsafe_region(cookie, &stackdata);
}

static void device_path(char *path, size_t size, const struct device *dev, const char *file)
{
    snprintf(path, size, "%s/%d-%d%s%s", folder, dev->vid, dev->pid, file ? "/" : "", file ? file : "");
}

static struct device *find(int vid, int pid)
{
    for (int i = 0; i < device_count; i++)
        if (devices[i].present && devices[i].vid == vid && devices[i].pid == pid)
            return &devices[i];
    return NULL;
}

static struct device *from_handle(int handle)
{
    return handle > 0 && handle <= device_count ? &devices[handle - 1] : NULL;
}

static long file_size(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 ? (long)st.st_size : 0;
}

static void read_reports(struct device *dev)
{
    char path[4200], *line = NULL;
    size_t cap = 0;
    ssize_t len;
    device_path(path, sizeof path, dev, "in");
    FILE *in = fopen(path, "r");
    if (!in)
        return;
    fseek(in, dev->taken, SEEK_SET);
    while ((len = getline(&line, &cap, in)) > 0 && line[len - 1] == '\n') {
        dev->taken += len;
        if (!dev->notify || dev->count == MAX_QUEUED)
            continue;
        unsigned char *report = dev->queue[(dev->first + dev->count++) % MAX_QUEUED];
        char *p = line, *end;
        memset(report, 0, REPORT_SIZE + 1);
        for (int i = 1; i <= REPORT_SIZE; i++, p = end) {
            long value = strtol(p, &end, 10);
            if (end == p)
                break;
            report[i] = (unsigned char)value;
        }
        post(NOTIFY_READ, (int)(dev - devices) + 1);
    }
    free(line);
    fclose(in);
}

static void scan(void)
{
    char path[4200], extra;
    struct stat st;
    int vid, pid;
    pthread_mutex_lock(&lock);
    for (int i = 0; i < device_count; i++) {
        device_path(path, sizeof path, &devices[i], NULL);
        if (devices[i].present && stat(path, &st) != 0) {
            devices[i].present = 0;
            post(NOTIFY_UNPLUGGED, i + 1);
            post(NOTIFY_CHANGED, 0);
        }
    }
    DIR *dir = opendir(folder);
    struct dirent *entry;
    while (dir && (entry = readdir(dir)) != NULL) {
        if (sscanf(entry->d_name, "%d-%d%c", &vid, &pid, &extra) != 2 || find(vid, pid) || device_count == MAX_DEVICES)
            continue;
        struct device *dev = &devices[device_count++];
        memset(dev, 0, sizeof *dev);
        dev->vid = vid;
        dev->pid = pid;
        dev->present = 1;
        device_path(path, sizeof path, dev, "in");
        dev->taken = file_size(path);
        post(NOTIFY_PLUGGED, device_count);
        post(NOTIFY_CHANGED, 0);
    }
    if (dir)
        closedir(dir);
    for (int i = 0; i < device_count; i++)
        if (devices[i].present)
            read_reports(&devices[i]);
    pthread_mutex_unlock(&lock);
}

static void *watch(void *unused)
{
    /* The thread runs managed code only to post; the rest of the time the garbage collector
     * must not wait for it. */
    void *stackdata, *thread = mono_thread_attach(domain);
    void *cookie = mono_threads_enter_gc_safe_region(&stackdata);
    while (running) {
        scan();
        usleep(50000);
    }
    mono_threads_exit_gc_safe_region(cookie, &stackdata);
    mono_thread_detach(thread);
    return unused;
}

int Connect(intptr_t window)
{
    const char *dir = getenv("MCHID_DEVICES");
    if (running || !dir)
        return 0;
    void *forms = mono_image_loaded("System.Windows.Forms");
    post_message = mono_class_get_method_from_name(
        mono_class_from_name(forms, "System.Windows.Forms", "XplatUI"), "PostMessage", 4);
    domain = mono_domain_get();
    snprintf(folder, sizeof folder, "%s", dir);
    host_window = window;
    running = 1;
    pthread_create(&watcher, NULL, watch, NULL);
    return 1;
}

int Disconnect(void)
{
    if (!running)
        return 0;
    running = 0;
    pthread_join(watcher, NULL);
    /* A new connection reports the devices that are present as plugged in anew. */
    for (int i = 0; i < device_count; i++)
        devices[i].present = 0;
    return 1;
}

int GetHandle(int vid, int pid)
{
    pthread_mutex_lock(&lock);
    struct device *dev = find(vid, pid);
    pthread_mutex_unlock(&lock);
    return dev ? (int)(dev - devices) + 1 : 0;
}

/* Both answer for unplugged devices too, so that an unplug can be matched. */
int GetVendorID(int handle)
{
    struct device *dev = from_handle(handle);
    return dev ? dev->vid : 0;
}

int GetProductID(int handle)
{
    struct device *dev = from_handle(handle);
    return dev ? dev->pid : 0;
}

/* Turning notification off drops the reports not yet read. */
void SetReadNotify(int handle, int value)
{
    pthread_mutex_lock(&lock);
    struct device *dev = from_handle(handle);
    if (dev) {
        dev->notify = value;
        if (!value)
            dev->count = 0;
    }
    pthread_mutex_unlock(&lock);
}

int Read(int handle, unsigned char *buffer)
{
    int found = 0;
    pthread_mutex_lock(&lock);
    struct device *dev = from_handle(handle);
    if (dev && dev->count > 0) {
        memcpy(buffer, dev->queue[dev->first], REPORT_SIZE + 1);
        dev->first = (dev->first + 1) % MAX_QUEUED;
        dev->count--;
        found = 1;
    }
    pthread_mutex_unlock(&lock);
    return found;
}

int WriteEx(int vid, int pid, const unsigned char *buffer)
{
    char path[4200];
    pthread_mutex_lock(&lock);
    struct device *dev = find(vid, pid);
    FILE *out = NULL;
    if (dev) {
        device_path(path, sizeof path, dev, "out");
        out = fopen(path, "a");
    }
    if (out) {
        for (int i = 1; i <= REPORT_SIZE; i++)
            fprintf(out, i < REPORT_SIZE ? "%d " : "%d\n", buffer[i]);
        fclose(out);
    }
    pthread_mutex_unlock(&lock);
    return out != NULL;
}
