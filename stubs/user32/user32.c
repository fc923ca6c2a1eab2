/* Stand-in for Windows' user32.dll under Mono: libuser32.so, found by Mono's DllImport probing
 * for "user32.dll" beside InteropListView.dll. SendMessage hands each call to the managed class
 * User32StandIn.Messages in User32StandIn.dll, beside this library, through Mono's embedding API. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>

typedef void *(*mono_fn)();

static void *mono(const char *name) { return dlsym(RTLD_DEFAULT, name); }

static void *handler(void) {
    static void *method;
    if (!method) {
        Dl_info info;
        char dir[4096], path[4200];
        dladdr((void *)handler, &info);
        strncpy(dir, info.dli_fname, sizeof dir - 1);
        dir[sizeof dir - 1] = 0;
        snprintf(path, sizeof path, "%s/User32StandIn.dll", dirname(dir));
        void *assembly = ((mono_fn)mono("mono_domain_assembly_open"))(((mono_fn)mono("mono_domain_get"))(), path);
        if (!assembly) return NULL;
        void *image = ((mono_fn)mono("mono_assembly_get_image"))(assembly);
        void *klass = ((mono_fn)mono("mono_class_from_name"))(image, "User32StandIn", "Messages");
        if (klass) method = ((mono_fn)mono("mono_class_get_method_from_name"))(klass, "SendMessage", 4);
    }
    return method;
}

intptr_t SendMessage(intptr_t hWnd, intptr_t msg, intptr_t wParam, intptr_t lParam) {
    void *method = handler();
    void *args[4] = {&hWnd, &msg, &wParam, &lParam};
    void *exception = NULL;
    if (!method) return 0;
    void *result = ((mono_fn)mono("mono_runtime_invoke"))(method, NULL, args, &exception);
    if (exception || !result) return 0;
    return *(intptr_t *)((mono_fn)mono("mono_object_unbox"))(result);
}
