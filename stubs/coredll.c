/*
 * Stand-in for Coredll, Windows CE's system library, which cannot be had here: only FindWindowW,
 * the one member that Date Calc calls. Built to stubs/libCoredll.so; Mono loads it when
 * LD_LIBRARY_PATH names stubs/.
 *
 * FindWindowW(class name, window name) returns the window handle of the open Windows Forms form
 * whose caption is the window name, or 0 when there is none. The class name is not compared:
 * a window of any class matches. Mono hands the window name over as 8-bit characters; it is read up
 * to its terminating NUL, as Windows CE reads it.
 *
 * It walks the X window tree from the root on a connection of its own to $DISPLAY and asks
 * Windows Forms, through Mono's embedding API (the mono executable exports it), for
 * Control.FromHandle(window): a Form whose Text is the caption is the one.
 */
#include <stdint.h>
#include <string.h>
#include <X11/Xlib.h>
#include <mono/metadata/assembly.h>
#include <mono/metadata/class.h>
#include <mono/metadata/object.h>

static MonoClass *form_class;
static MonoMethod *from_handle, *get_text;

static int is_form(Window window, const char *name)
{
    intptr_t handle = (intptr_t)window;
    void *args[] = { &handle };
    MonoObject *control = mono_runtime_invoke(from_handle, NULL, args, NULL);
    MonoString *text;
    char *caption;
    int found;

    if (!control || !mono_object_isinst(control, form_class))
        return 0;
    text = (MonoString *)mono_runtime_invoke(mono_object_get_virtual_method(control, get_text),
                                             control, NULL, NULL);
    if (!text)
        return 0;
    caption = mono_string_to_utf8(text);
    found = strcmp(name, caption) == 0;
    mono_free(caption);
    return found;
}

static Window find(Display *display, Window window, const char *name)
{
    Window root, parent, *children = NULL, found = 0;
    unsigned int count, i;

    if (is_form(window, name))
        return window;
    if (!XQueryTree(display, window, &root, &parent, &children, &count))
        return 0;
    for (i = 0; i < count && !found; i++)
        found = find(display, children[i], name);
    if (children)
        XFree(children);
    return found;
}

void *FindWindowW(const char *class_name, const char *window_name)
{
    Display *display;
    Window found;

    (void)class_name;
    if (!from_handle) {
        MonoAssemblyName *assembly_name = mono_assembly_name_new("System.Windows.Forms");
        MonoAssembly *assembly = mono_assembly_loaded(assembly_name);
        MonoImage *image;
        MonoClass *control_class;

        mono_assembly_name_free(assembly_name);
        if (!assembly)
            return NULL;
        image = mono_assembly_get_image(assembly);
        control_class = mono_class_from_name(image, "System.Windows.Forms", "Control");
        form_class = mono_class_from_name(image, "System.Windows.Forms", "Form");
        get_text = mono_class_get_method_from_name(control_class, "get_Text", 0);
        from_handle = mono_class_get_method_from_name(control_class, "FromHandle", 1);
    }
    if (!window_name || !(display = XOpenDisplay(NULL)))
        return NULL;
    found = find(display, DefaultRootWindow(display), window_name);
    XCloseDisplay(display);
    return (void *)found;
}
