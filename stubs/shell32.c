/* Stand-in for the Windows shell's shell32.dll, which Mono cannot load here: only SHChangeNotify,
   which MainForm2 calls after changing the file association. There is no shell to notify, so it does nothing.
   The build compiles it to libshell32.so beside WinPL.exe, where Mono finds it for "shell32.dll". */
void SHChangeNotify(int wEventId, int uFlags, void *dwItem1, void *dwItem2)
{
}
