/* A native plugin for the tests: the exports the plugin manager lists and configures.
   Configure and Event_Favourites leave a marker file in the current folder. */
#include <stdio.h>

int IsGameExPlugin(void) { return 1; }
const char *Name(void) { return "Native Sample"; }
const char *Version(void) { return "2.0"; }
const char *Author(void) { return "Tests"; }
const char *Description(void) { return "A native plugin"; }
int Configure(void) { FILE *f = fopen("native.configured", "w"); if (f) fclose(f); return 1; }
int Event_Favourites(int type, void *info) { FILE *f = fopen(type ? "removed.favourite" : "added.favourite", "w"); if (f) fclose(f); return 1; }
void Dispose(void) { }
