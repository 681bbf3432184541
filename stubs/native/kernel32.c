/* Stand-in for the kernel32.dll functions that the project calls and Mono does not provide.
 * SetDllDirectory: Mono finds libraries beside the assembly and through dllmap, so there is no
 * search path to change; the call succeeds. */
int SetDllDirectory(const char *lpPathName)
{
    (void)lpPathName;
    return 1;
}
