/*
 * Stand-in for the one call of Windows' user32.dll that BelviMex makes (013's
 * frmLanguageAwareMessageBox, to measure the caption font): SystemParametersInfoA.
 * There is no Windows here, so the system metrics cannot be read: the call fails (returns 0),
 * which the caller takes as "no caption font" and sizes the box by its text.
 * Built as libUSER32.so (Mono looks for it beside the calling assembly) on Linux only.
 */
int SystemParametersInfoA(unsigned int uiAction, unsigned int uiParam, void *pvParam, unsigned int fWinIni)
{
    (void)uiAction; (void)uiParam; (void)pvParam; (void)fWinIni;
    return 0;
}
