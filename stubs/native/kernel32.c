/* Stand-in for the Windows kernel32 library loader calls that the plugin manager's NativePlugin
   makes (LoadLibrary, GetProcAddress, FreeLibrary, SetDllDirectory), over dlopen/dlsym. NULL-safe. */
#include <dlfcn.h>
#include <stdio.h>
#include <string.h>

static char dll_directory[4096];

int SetDllDirectory(const char *dir)
{
    snprintf(dll_directory, sizeof dll_directory, "%s", dir ? dir : "");
    return 1;
}

void *LoadLibrary(const char *name)
{
    char path[8192];
    void *handle = NULL;
    if (!name)
        return NULL;
    if (!strchr(name, '/') && dll_directory[0]) {
        snprintf(path, sizeof path, "%s/%s", dll_directory, name);
        handle = dlopen(path, RTLD_NOW | RTLD_LOCAL);
    }
    return handle ? handle : dlopen(name, RTLD_NOW | RTLD_LOCAL);
}

void *GetProcAddress(void *handle, const char *name)
{
    return handle && name ? dlsym(handle, name) : NULL;
}

int FreeLibrary(void *handle)
{
    return handle ? dlclose(handle) == 0 : 0;
}
