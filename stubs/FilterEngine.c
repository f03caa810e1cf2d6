/* Stand-in for the packet filter driver (FilterEngine.dll), which can't be had here. It takes
 * outgoing traffic from a packet feed instead of the network: the file named by FILTERENGINE_FEED,
 * followed from its end at each start as lines are appended to it. Each line is one packet,
 * tab-separated: source address, source port, destination address, destination port, process
 * name, module path, payload. Each verdict is printed on standard output. */
#define _GNU_SOURCE
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define ACTION_BLOCK 1
#define ERRORCODE_NODRIVER 2

typedef int (*PacketMatchedCallback)(const char *srcAddr, int srcPort, const char *destAddr, int destPort,
                                     const char *processName, const char *modulePath, const char *match);
typedef void (*MessageBlockedCallback)(const char *match);

static pthread_mutex_t configLock = PTHREAD_MUTEX_INITIALIZER;
static char *phrases, *allowIPs, *blockIPs;
static pthread_t filterThread;
static volatile int running, stopRequested;
static FILE *feed;
static long feedOffset; /* lines before it are handled or were there before the engine started */
static PacketMatchedCallback packetMatched;
static MessageBlockedCallback messageBlocked;

static char *copyOf(const char *s) { return strdup(s ? s : ""); }

void FilterEngine_SetConfig(const char *matchStrings, const char *allow, const char *block)
{
    pthread_mutex_lock(&configLock);
    free(phrases); free(allowIPs); free(blockIPs);
    phrases = copyOf(matchStrings);
    allowIPs = copyOf(allow);
    blockIPs = copyOf(block);
    pthread_mutex_unlock(&configLock);
}

/* Whether a newline-separated list holds the address. */
static int listHolds(const char *list, const char *addr)
{
    size_t n = strlen(addr);
    for (const char *p = list; p; p = strchr(p, '\n'), p = p ? p + 1 : NULL)
        if (strncmp(p, addr, n) == 0 && (p[n] == '\n' || p[n] == 0))
            return 1;
    return 0;
}

static void handlePacket(char *line)
{
    char *field[7];
    for (int i = 0; i < 7; i++) {
        field[i] = strsep(&line, i < 6 ? "\t" : "\r\n");
        if (!field[i]) return; /* malformed line */
    }
    char match[4096] = "";
    int verdict = -1;

    pthread_mutex_lock(&configLock);
    char *list = copyOf(phrases);
    if (listHolds(allowIPs, field[2])) verdict = 0;
    else if (listHolds(blockIPs, field[2])) verdict = ACTION_BLOCK;
    pthread_mutex_unlock(&configLock);
    for (char *save, *phrase = strtok_r(list, "\n", &save); phrase; phrase = strtok_r(NULL, "\n", &save))
        if (strcasestr(field[6], phrase) && strlen(match) + strlen(phrase) + 2 < sizeof match) {
            if (*match) strcat(match, "\n");
            strcat(match, phrase);
        }
    free(list);
    if (!*match) return;
    if (verdict < 0)
        verdict = packetMatched(field[0], atoi(field[1]), field[2], atoi(field[3]), field[4], field[5], match) == ACTION_BLOCK;
    if (verdict == ACTION_BLOCK)
        messageBlocked(match);

    for (char *p = match; *p; p++)
        if (*p == '\n') *p = ',';
    printf("%s %s:%s %s\n", verdict == ACTION_BLOCK ? "BLOCK" : "ALLOW", field[2], field[3], match);
    fflush(stdout);
}

static void *filterLoop(void *unused)
{
    static char line[65536];
    (void)unused;
    while (!stopRequested) {
        fseek(feed, feedOffset, SEEK_SET);
        if (fgets(line, sizeof line, feed) && strchr(line, '\n')) {
            feedOffset = ftell(feed);
            handlePacket(line);
        } else {
            usleep(100000); /* wait for the next whole line */
        }
    }
    return NULL;
}

int FilterEngine_Start(PacketMatchedCallback fnPacketMatched, MessageBlockedCallback fnMessageBlocked,
                       int *errorCode, char **message)
{
    const char *path = getenv("FILTERENGINE_FEED");
    if (running) return 1;
    if (!path || !(feed = fopen(path, "r"))) {
        *errorCode = ERRORCODE_NODRIVER;
        free(*message); /* the caller's string is replaced and freed by the caller */
        *message = strdup("The Firewall Fortify filter driver is not loaded (no packet feed: set FILTERENGINE_FEED to a readable file).");
        return 0;
    }
    /* Like a driver, the engine sees only the traffic that passes while it runs. */
    fseek(feed, 0, SEEK_END);
    feedOffset = ftell(feed);
    packetMatched = fnPacketMatched;
    messageBlocked = fnMessageBlocked;
    stopRequested = 0;
    if (pthread_create(&filterThread, NULL, filterLoop, NULL) != 0) {
        fclose(feed);
        *errorCode = 1;
        free(*message);
        *message = strdup("The filter thread could not be started.");
        return 0;
    }
    running = 1;
    return 1;
}

void FilterEngine_Stop(void)
{
    if (!running) return;
    stopRequested = 1;
    pthread_join(filterThread, NULL);
    fclose(feed);
    running = 0;
}
