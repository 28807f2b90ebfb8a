/* Stand-in for the native Salience NLP engine, which is not here and is not rebuilt. It keeps a session's
 * settings and its prepared text, and answers with empty results: no named entities, a neutral document
 * sentiment (0). Belnera's Salience wrapper (140) calls it through DllImport("SalienceEngine"); the structs
 * below have the layout of 140's umSalienceStartup, umSalienceOption, umSalienceEntityList and
 * umSalienceSentimentResult. The licence file that the wrapper names is not read: there is no engine here
 * for it to licence. */
#include <stdlib.h>
#include <string.h>
#include <stdio.h>
#include <sys/stat.h>

typedef struct {
    char acError[1024];
    int nStartupLog;
    char *acLogPath;
    char acDataDirectory[260];
    char acUserDirectory[260];
    int nMode;
} Startup;

typedef struct {
    int nOption;
    char *acValue;
    int nValue;
    float fValue;
} Option;

typedef struct {
    void *pItems;
    int nLength;
} List;

typedef struct {
    List oEntities;
} EntityList;

typedef struct {
    float fScore;
    List oPhrases;
    void *pModel;
    int nModelCount;
    List oEmotions;
} SentimentResult;

/* The option numbers of the wrapper's settable properties. */
enum { OPTION_TEXT_THRESHOLD = 1, OPTION_FAIL_ON_LONG_SENTENCES = 2 };

typedef struct {
    char *text;
    int textThreshold;
    int failOnLongSentences;
    char error[256];
} Session;

static int fail(Session *session, const char *message)
{
    snprintf(session->error, sizeof session->error, "%s", message);
    return 1;
}

int salience_open(const char *licensePath, Startup *startup, Session **session)
{
    struct stat info;
    (void)licensePath;
    *session = NULL;
    if (stat(startup->acDataDirectory, &info) != 0 || !S_ISDIR(info.st_mode)) {
        snprintf(startup->acError, sizeof startup->acError, "Data directory not found: %s", startup->acDataDirectory);
        return 1;
    }
    *session = calloc(1, sizeof(Session));
    return *session == NULL;
}

void salience_close(Session *session)
{
    if (session != NULL) {
        free(session->text);
        free(session);
    }
}

const char *salience_last_error(Session *session)
{
    return session->error;
}

int salience_set_option(Session *session, const Option *option)
{
    switch (option->nOption) {
    case OPTION_TEXT_THRESHOLD:
        session->textThreshold = option->nValue;
        return 0;
    case OPTION_FAIL_ON_LONG_SENTENCES:
        session->failOnLongSentences = option->nValue;
        return 0;
    default:
        return fail(session, "Unknown option");
    }
}

int salience_prepare_text(Session *session, const char *text)
{
    free(session->text);
    session->text = strdup(text != NULL ? text : "");
    return session->text == NULL ? fail(session, "Out of memory") : 0;
}

int salience_get_named_entities(Session *session, const char *model, EntityList *entities)
{
    (void)model;
    memset(entities, 0, sizeof *entities);
    return session->text == NULL ? fail(session, "No text prepared") : 0;
}

void salience_free_named_entities(Session *session, EntityList *entities)
{
    (void)session;
    memset(entities, 0, sizeof *entities);
}

/* Without useExistingText, the text given here is prepared first. */
int salience_get_document_sentiment(Session *session, int useExistingText, const char *text, SentimentResult *result)
{
    memset(result, 0, sizeof *result);
    if (!useExistingText && salience_prepare_text(session, text) != 0) {
        return 1;
    }
    return session->text == NULL ? fail(session, "No text prepared") : 0;
}

void salience_free_document_sentiment(Session *session, SentimentResult *result)
{
    (void)session;
    memset(result, 0, sizeof *result);
}
