/*
 * Stand-in for winmm.dll's PlaySoundA, the Windows sound call that frmMain declares; this
 * machine has neither that DLL nor a sound device. Built as libwinmm.so, where Mono looks for
 * "winmm.dll". It plays nothing: it writes one line to standard error naming what it was asked
 * to play (for SND_MEMORY, the WAV's length in bytes from its RIFF header) with the flags, and
 * returns TRUE.
 */
#include <stdio.h>

#define SND_MEMORY 0x4

int PlaySoundA(const unsigned char *sound, void *hmod, unsigned int flags)
{
    (void)hmod;
    if (sound != NULL && (flags & SND_MEMORY)) {
        /* "RIFF", then the size of what follows those 8 bytes, little-endian. */
        unsigned long size = sound[4] | sound[5] << 8 | sound[6] << 16 | (unsigned long)sound[7] << 24;
        fprintf(stderr, "PlaySound: WAV in memory, %lu bytes, flags 0x%X\n", size + 8, flags);
    } else {
        fprintf(stderr, "PlaySound: %s, flags 0x%X\n", sound != NULL ? (const char *)sound : "(null)", flags);
    }
    return 1;
}
