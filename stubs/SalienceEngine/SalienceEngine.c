/* Stand-in for the native Salience NLP engine, which is not here and is not rebuilt. The engine's licence check
 * stays in force: no licence file is valid here, so a session never opens, and 114's engine factory hands out its
 * DummyEngine, which answers every request with this reason. Belnera's Salience wrapper (140) calls it through
 * DllImport("SalienceEngine"); the struct below has the layout of 140's umSalienceStartup. */
#include <stdio.h>

typedef struct {
    char acError[1024];
    int nStartupLog;
    char *acLogPath;
    char acDataDirectory[260];
    char acUserDirectory[260];
    int nMode;
} Startup;

int salience_open(const char *licensePath, Startup *startup, void **session)
{
    *session = NULL;
    snprintf(startup->acError, sizeof startup->acError, "the licence %s is not valid", licensePath);
    return 1;
}
