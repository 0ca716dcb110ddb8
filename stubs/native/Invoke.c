/* Stand-in for the helper library Invoke that the plugin manager's NativePlugin calls through:
   InvokeFunc calls the function pointer in its first argument with the remaining arguments. NULL-safe. */
#include <stdint.h>

typedef intptr_t (*plugin_fn)(intptr_t, intptr_t, intptr_t, intptr_t);

intptr_t InvokeFunc(void *fn, intptr_t a1, intptr_t a2, intptr_t a3, intptr_t a4)
{
    return fn ? ((plugin_fn)fn)(a1, a2, a3, a4) : 0;
}
