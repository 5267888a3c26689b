/*
 * Stand-in for the two Windows functions behind LibBririvex's clsSuoni: mciSendString
 * (winmm.dll) and GetShortPathName (kernel32.dll). Sound output is a device and is not rebuilt
 * here: "play" checks that the file is a WAV it can read and, with "wait", returns after the
 * sound's duration, as a device that plays it would. Mono reaches it through the <dllmap>
 * entries of LibBririvex.dll.config.
 */
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <unistd.h>

#define MCIERR_FILE_NOT_FOUND 275
#define MCIERR_INVALID_FILE 304
#define MCIERR_UNRECOGNIZED_COMMAND 261

static uint32_t le32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (uint32_t)p[3] << 24; }

/* Reads the RIFF/WAVE header: 0 and the duration in ms, or an MCI error number. */
static int leggi_wav(const char *percorso, double *durata_ms)
{
    FILE *f = fopen(percorso, "rb");
    if (!f) return MCIERR_FILE_NOT_FOUND;
    unsigned char testa[12], blocco[8], fmt[16];
    uint32_t byte_al_secondo = 0;
    int esito = MCIERR_INVALID_FILE;
    if (fread(testa, 1, 12, f) == 12 && !memcmp(testa, "RIFF", 4) && !memcmp(testa + 8, "WAVE", 4)) {
        while (fread(blocco, 1, 8, f) == 8) {
            uint32_t lunghezza = le32(blocco + 4);
            if (!memcmp(blocco, "fmt ", 4)) {
                if (lunghezza < 16 || fread(fmt, 1, 16, f) != 16) break;
                byte_al_secondo = le32(fmt + 8);
                fseek(f, lunghezza - 16 + (lunghezza & 1), SEEK_CUR);
            } else if (!memcmp(blocco, "data", 4)) {
                if (byte_al_secondo) {
                    *durata_ms = 1000.0 * lunghezza / byte_al_secondo;
                    esito = 0;
                }
                break;
            } else {
                fseek(f, lunghezza + (lunghezza & 1), SEEK_CUR);
            }
        }
    }
    fclose(f);
    return esito;
}

int mciSendString(const char *comando, char *risposta, int lunghezza_risposta, int finestra)
{
    (void)risposta; (void)lunghezza_risposta; (void)finestra;
    if (!strncmp(comando, "close ", 6)) return 0;
    if (strncmp(comando, "play ", 5)) return MCIERR_UNRECOGNIZED_COMMAND;
    char percorso[4096];
    snprintf(percorso, sizeof percorso, "%s", comando + 5);
    size_t n = strlen(percorso);
    int attendi = n >= 5 && !strcmp(percorso + n - 5, " wait");
    if (attendi) percorso[n - 5] = 0;
    double durata_ms = 0;
    int esito = leggi_wav(percorso, &durata_ms);
    if (esito == 0 && attendi) usleep((useconds_t)(durata_ms * 1000));
    return esito;
}

int GetShortPathName(const char *lungo, char *corto, int dimensione)
{
    if (!lungo || access(lungo, F_OK) != 0) return 0;
    int n = (int)strlen(lungo);
    if (n < dimensione) memcpy(corto, lungo, n + 1);
    else return n + 1;
    return n;
}
