/* Stands in for Windows' user32, which Mono loads as libuser32.so beside the calling assembly.
   It keeps hotkey registrations as Windows does, so that the host can ask which window holds a key. */
#define MAX_HOTKEYS 64

static struct { void *hwnd; int id, modifiers, vk, used; } keys[MAX_HOTKEYS];

int RegisterHotKey(void *hwnd, int id, int modifiers, int vk)
{
    int i, free_slot = -1;
    for (i = 0; i < MAX_HOTKEYS; i++) {
        if (!keys[i].used) { if (free_slot < 0) free_slot = i; }
        else if (keys[i].modifiers == modifiers && keys[i].vk == vk) return 0;
    }
    if (free_slot < 0) return 0;
    keys[free_slot].hwnd = hwnd;
    keys[free_slot].id = id;
    keys[free_slot].modifiers = modifiers;
    keys[free_slot].vk = vk;
    keys[free_slot].used = 1;
    return 1;
}

int UnregisterHotKey(void *hwnd, int id)
{
    int i, found = 0;
    for (i = 0; i < MAX_HOTKEYS; i++)
        if (keys[i].used && keys[i].hwnd == hwnd && keys[i].id == id) { keys[i].used = 0; found = 1; }
    return found;
}

/* Not in Windows: gives the host the ID and the window registered for a key, or -1. */
int HotKeyOwner(int modifiers, int vk, void **hwnd)
{
    int i;
    for (i = 0; i < MAX_HOTKEYS; i++)
        if (keys[i].used && keys[i].modifiers == modifiers && keys[i].vk == vk) { *hwnd = keys[i].hwnd; return keys[i].id; }
    return -1;
}
