/* Build: gcc -shared -fPIC -O2 -o libshell32.so shell32.c
 *
 * A plain stand-in for the Windows shell's SHChangeNotify, which SettingsDialog calls after it
 * changes file associations so that Explorer redraws its icons. There is no Explorer here to tell,
 * so it returns at once; Mono binds Lib "shell32.dll" to libshell32.so beside the exe.
 */
void SHChangeNotify(long eventId, long flags, long item1, long item2)
{
    (void)eventId, (void)flags, (void)item1, (void)item2;
}
