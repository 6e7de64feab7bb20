/* Stand-in for the kernel32.dll calls BrireLor makes. Named pipes are served over the Unix
 * socket that .NET's NamedPipeClientStream uses on Mono ($TMPDIR/CoreFxPipe_<name>, /tmp/
 * when TMPDIR is unset), so TCPLink and any .NET client reach BrireLor's pipe server. Named
 * auto-reset events: a wait ends when SetEvent signals (LaoKey8 does on a state change) or
 * runs out its timeout. */
#define _GNU_SOURCE
#include <errno.h>
#include <pthread.h>
#include <poll.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <sys/syscall.h>
#include <sys/un.h>
#include <time.h>
#include <unistd.h>

#define MAXPIPES 16
#define EVENTBASE 0x1000
#define WAIT_TIMEOUT 258

static struct { int used, listener, client; char path[108]; } pipes[MAXPIPES];
#define MAXEVENTS 16
static struct { char name[256]; int signaled; } eventlist[MAXEVENTS];
static int events;
static pthread_mutex_t eventlock = PTHREAD_MUTEX_INITIALIZER;

static void socket_path(const char *name, char *path, size_t size)
{
    const char *p = strrchr(name, '\\'), *tmp = getenv("TMPDIR");
    size_t n;
    name = p ? p + 1 : name;
    if (!tmp || !*tmp) tmp = "/tmp/";
    n = strlen(tmp);
    snprintf(path, size, "%s%sCoreFxPipe_%s", tmp, tmp[n - 1] == '/' ? "" : "/", name);
}

static int socket_address(const char *name, struct sockaddr_un *a)
{
    memset(a, 0, sizeof *a);
    a->sun_family = AF_UNIX;
    socket_path(name, a->sun_path, sizeof a->sun_path);
    return socket(AF_UNIX, SOCK_STREAM, 0);
}

int CreateNamedPipeA(const char *name, int openMode, int pipeMode, int maxInstances,
                     int outSize, int inSize, int timeout, void *security)
{
    struct sockaddr_un a;
    int h, fd;
    for (h = 0; h < MAXPIPES && pipes[h].used; h++) ;
    if (h == MAXPIPES || (fd = socket_address(name, &a)) < 0) return -1;
    unlink(a.sun_path);
    if (bind(fd, (struct sockaddr *)&a, sizeof a) < 0 || listen(fd, maxInstances) < 0) { close(fd); return -1; }
    pipes[h].used = 1;
    pipes[h].listener = fd;
    pipes[h].client = -1;
    strcpy(pipes[h].path, a.sun_path);
    return h + 1;
}

static int valid(int h) { return h >= 1 && h <= MAXPIPES && pipes[h - 1].used; }

/* Waits until a client connects, as Windows does: Mono stops every thread with a signal at
 * each collection, and the interrupted wait is resumed. */
int ConnectNamedPipe(int h, void *overlapped)
{
    if (!valid(h)) return 0;
    do pipes[h - 1].client = accept(pipes[h - 1].listener, 0, 0);
    while (pipes[h - 1].client < 0 && errno == EINTR);
    return pipes[h - 1].client >= 0;
}

/* One message: what the client wrote, read until it pauses or the buffer is full. */
int ReadFile(int h, unsigned char *buf, int size, int *read, void *overlapped)
{
    struct pollfd p;
    int n, ready, got = 0;
    *read = 0;
    if (!valid(h) || pipes[h - 1].client < 0) return 0;
    p.fd = pipes[h - 1].client;
    p.events = POLLIN;
    while (got < size) {
        n = recv(p.fd, buf + got, size - got, 0);
        if (n < 0 && errno == EINTR) continue;
        if (n <= 0) break;
        got += n;
        while ((ready = poll(&p, 1, 50)) < 0 && errno == EINTR) ;
        if (ready <= 0) break;
    }
    *read = got;
    return got > 0;
}

int WriteFile(int h, const unsigned char *buf, int size, int *written, void *overlapped)
{
    int n, sent = 0;
    *written = 0;
    if (!valid(h) || pipes[h - 1].client < 0) return 0;
    while (sent < size) {
        n = send(pipes[h - 1].client, buf + sent, size - sent, MSG_NOSIGNAL);
        if (n < 0 && errno == EINTR) continue;
        if (n <= 0) break;
        sent += n;
    }
    *written = sent;
    return sent == size;
}

int FlushFileBuffers(int h) { return valid(h); }

int DisconnectNamedPipe(int h)
{
    if (!valid(h)) return 0;
    if (pipes[h - 1].client >= 0) close(pipes[h - 1].client);
    pipes[h - 1].client = -1;
    return 1;
}

int CloseHandle(int h)
{
    if (h >= EVENTBASE) return 1;
    if (!valid(h)) return 0;
    DisconnectNamedPipe(h);
    close(pipes[h - 1].listener);
    unlink(pipes[h - 1].path);
    pipes[h - 1].used = 0;
    return 1;
}

int CallNamedPipeA(const char *name, const void *in, int inSize, void *out, int outSize,
                   int *read, int timeout)
{
    struct sockaddr_un a;
    int fd, n, got = 0;
    *read = 0;
    if ((fd = socket_address(name, &a)) < 0) return 0;
    if (connect(fd, (struct sockaddr *)&a, sizeof a) < 0 ||
        send(fd, in, inSize, MSG_NOSIGNAL) != inSize) { close(fd); return 0; }
    while (got < outSize && (n = recv(fd, (char *)out + got, outSize - got, 0)) > 0) got += n;
    *read = got;
    close(fd);
    return 1;
}

void *OpenEventA(int access, int inherit, const char *name)
{
    int i;
    for (i = 0; i < events; i++)
        if (name && !strcmp(eventlist[i].name, name)) return (void *)(long)(EVENTBASE + i);
    return 0;
}

void *CreateEventA(void *attributes, int manualReset, int initialState, const char *name)
{
    void *h;
    pthread_mutex_lock(&eventlock);
    if (!(h = OpenEventA(0, 0, name)) && events < MAXEVENTS) {
        snprintf(eventlist[events].name, sizeof eventlist[events].name, "%s", name ? name : "");
        eventlist[events].signaled = initialState != 0;
        h = (void *)(long)(EVENTBASE + events++);
    }
    pthread_mutex_unlock(&eventlock);
    return h;
}

int SetEvent(void *handle)
{
    int i = (int)(long)handle - EVENTBASE;
    if (i < 0 || i >= events) return 0;
    pthread_mutex_lock(&eventlock);
    eventlist[i].signaled = 1;
    pthread_mutex_unlock(&eventlock);
    return 1;
}

/* Waits in short steps, so that a signal (the runtime stopping this thread) ends the wait. */
int WaitForSingleObject(void *handle, int milliseconds)
{
    int i = (int)(long)handle - EVENTBASE, signaled = 0;
    struct timespec step = { 0, 20000000L };
    if (i < 0 || i >= events) return -1;
    for (;;) {
        pthread_mutex_lock(&eventlock);
        signaled = eventlist[i].signaled;
        eventlist[i].signaled = 0;
        pthread_mutex_unlock(&eventlock);
        if (signaled) return 0;
        if (milliseconds <= 0 || nanosleep(&step, 0) < 0) return WAIT_TIMEOUT;
        milliseconds -= 20;
    }
}

int GetCurrentThreadId(void) { return (int)syscall(SYS_gettid); }

/* No Windows executable can be examined here. */
int GetBinaryType(const char *appName, int *binaryType) { return 0; }
