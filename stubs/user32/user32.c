/* Stand-in for Windows user32.dll (libuser32.so, which Mono loads for "user32.dll"): FindWindow and
 * SendMessage(WM_COPYDATA) as C_ProcMessage declares them, between Mono WinForms processes on X11.
 *
 * FindWindow: the top-level X window whose _NET_WM_NAME (UTF-8; WM_NAME when it has none) equals
 * the title, all titles read in one round trip through XCB; the answer is its only child, the client
 * window that Mono's Form.Handle is. No such window gives 0; the class name is not looked at.
 * SendMessage(hwnd, WM_COPYDATA, wParam, COPYDATASTRUCT*): every process that loads this library
 * (LD_PRELOAD, so a program can receive from its first second) maps a mailbox, a memfd below 2 GB.
 * The sender finds the receiver's pid (X-Resource client ids), opens its mailbox through
 * /proc/<pid>/fd/, writes the structure and its string there, and posts the ClientMessage
 * _SWF_PostMessageAtom (hwnd, msg, wParam, lParam) that Mono turns into a WndProc call, with lParam
 * the structure's address in the receiver. Unlike Windows the call does not wait for the receiver's
 * WndProc: it answers 1 once the message is posted, 0 when it cannot be delivered.
 * SetWindowPos(hwnd, HWND_BOTTOM, ...): lowers the client window's top-level window (its parent, the
 * one with the title) to the bottom of the stack, which a window manager is asked to do for its frame.
 * Mono sends a form's Activate when its message loop next runs, and a window manager raises the window
 * for it, so the lowering is done 200 ms later on a thread of its own; other positions and sizes are
 * not served. */
#define _GNU_SOURCE
#include <X11/Xlib.h>
#include <X11/extensions/XRes.h>
#include <X11/Xlib-xcb.h>
#include <dirent.h>
#include <fcntl.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>
#include <unistd.h>

#define WM_COPYDATA 0x4A
#define MB_MAGIC 0x32335355u /* "US32" */
#define MB_SIZE (1u << 20)
#define MB_HDR 64u

struct mbox { uint32_t magic, next; uint64_t base; };              /* at the mailbox's start */
struct cds { int32_t dwData, cbData; const char *lpData; };          /* C_ProcMessage.COPYDATASTRUCT */
struct rcds { int32_t dwData, cbData; uint64_t lpData; };            /* the same, as written for the receiver */

static struct mbox *own;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static Display *dpy;
static int xerr;
static XErrorHandler prev_handler;
static xcb_atom_t net_wm_name;

static void mb_name(char *buf, size_t n, pid_t pid) { snprintf(buf, n, "user32-mailbox-%d", (int)pid); }

__attribute__((constructor)) static void mailbox_init(void)
{
    char name[64];
    mb_name(name, sizeof name, getpid());
    int fd = memfd_create(name, MFD_CLOEXEC);
    if (fd < 0) return;
    void *p = MAP_FAILED;
    if (ftruncate(fd, MB_SIZE) == 0)
        p = mmap(NULL, MB_SIZE, PROT_READ | PROT_WRITE, MAP_SHARED | MAP_32BIT, fd, 0);
    if (p == MAP_FAILED || (uintptr_t)p + MB_SIZE > 0x80000000u) {
        if (p != MAP_FAILED) munmap(p, MB_SIZE);
        close(fd);
        return;
    }
    own = p;
    own->base = (uintptr_t)p;
    own->magic = MB_MAGIC;
}

/* X errors on this library's own connection are noted, others go to the handler that was there. */
static int on_xerror(Display *d, XErrorEvent *e)
{
    if (d == dpy) { xerr = 1; return 0; }
    return prev_handler ? prev_handler(d, e) : 0;
}

static Display *display(void)
{
    if (!dpy && (dpy = XOpenDisplay(NULL))) net_wm_name = XInternAtom(dpy, "_NET_WM_NAME", False);
    if (dpy) {
        XErrorHandler h = XSetErrorHandler(on_xerror);
        if (h != on_xerror) prev_handler = h;
        xerr = 0;
    }
    return dpy;
}

/* Reads the titles of windows w[0..n-1] in one round trip (replies pipelined through XCB) and gives
 * the topmost one titled title (any title when NULL), or 0; untitled[i] tells w[i] has no title. */
static xcb_window_t first_titled(xcb_connection_t *c, const xcb_window_t *w, int n, const char *title, char *untitled)
{
    xcb_get_property_cookie_t *ck = malloc(2 * (n + 1) * sizeof *ck);
    xcb_atom_t names[2] = { net_wm_name, XCB_ATOM_WM_NAME };
    xcb_window_t hit = 0;
    for (int i = 0; i < 2 * n; i++)
        ck[i] = xcb_get_property(c, 0, w[i / 2], names[i % 2], XCB_GET_PROPERTY_TYPE_ANY, 0, 65536);
    for (int i = n; i-- > 0;) {
        int eq = 0, named = 0;
        for (int k = 0; k < 2; k++) { /* WM_NAME counts only when there is no _NET_WM_NAME */
            xcb_get_property_reply_t *r = xcb_get_property_reply(c, ck[2 * i + k], NULL);
            if (r && r->type != XCB_NONE && !named) {
                int len = xcb_get_property_value_length(r);
                named = 1;
                eq = r->format == 8 && (title ? len == (int)strlen(title) && !memcmp(xcb_get_property_value(r), title, len) : len > 0);
            }
            free(r);
        }
        if (untitled) untitled[i] = !named;
        if (eq && !hit) hit = w[i];
    }
    free(ck);
    return hit;
}

/* Children of w (bottom to top), or NULL; the caller frees the reply. */
static xcb_query_tree_reply_t *tree(xcb_connection_t *c, xcb_window_t w, xcb_window_t **kids, int *n)
{
    xcb_query_tree_reply_t *t = xcb_query_tree_reply(c, xcb_query_tree(c, w), NULL);
    *n = t ? xcb_query_tree_children_length(t) : 0;
    *kids = t ? xcb_query_tree_children(t) : NULL;
    return t;
}

/* Top-level windows are the root's children, or its grandchildren under a reparenting manager. */
static Window search(const char *title)
{
    xcb_connection_t *c = XGetXCBConnection(dpy);
    xcb_window_t *kids, *sub, hit = 0; int n, m, cnt = 0;
    xcb_query_tree_reply_t *t = tree(c, DefaultRootWindow(dpy), &kids, &n), *u;
    char *untitled = calloc(n + 1, 1);
    if (t && !(hit = first_titled(c, kids, n, title, untitled))) {
        xcb_query_tree_cookie_t *ck = malloc((n + 1) * sizeof *ck);
        xcb_window_t *grand = NULL;
        for (int i = 0; i < n; i++) if (untitled[i]) ck[i] = xcb_query_tree(c, kids[i]);
        for (int i = n; i-- > 0;) {
            if (!untitled[i] || !(u = xcb_query_tree_reply(c, ck[i], NULL))) continue;
            m = xcb_query_tree_children_length(u);
            grand = realloc(grand, (cnt + m + 1) * sizeof *grand);
            for (int j = 0; j < m; j++) grand[cnt + j] = xcb_query_tree_children(u)[j];
            cnt += m;
            free(u);
        }
        if (cnt) hit = first_titled(c, grand, cnt, title, NULL);
        free(grand); free(ck);
    }
    free(untitled); free(t);
    if (hit && (t = tree(c, hit, &sub, &m))) { /* Mono's Form.Handle: the only child */
        if (m == 1) hit = sub[0];
        free(t);
    }
    return hit;
}

int FindWindowA(const char *className, const char *windowName)
{
    (void)className;
    Window w = 0;
    pthread_mutex_lock(&lock);
    if (display()) w = search(windowName);
    pthread_mutex_unlock(&lock);
    return (int)w;
}
int FindWindow(const char *c, const char *w) { return FindWindowA(c, w); }

static pid_t window_pid(Window w)
{
    XWindowAttributes a; XResClientIdSpec spec = { w, XRES_CLIENT_ID_PID_MASK };
    long n = 0; XResClientIdValue *v = NULL; pid_t pid = 0; int ev, er;
    if (!XGetWindowAttributes(dpy, w, &a) || xerr || !XResQueryExtension(dpy, &ev, &er)) return 0;
    if (XResQueryClientIds(dpy, 1, &spec, &n, &v) == Success && !xerr)
        for (long i = 0; i < n && pid <= 0; i++) pid = XResGetClientPid(&v[i]);
    if (v) XResClientIdsDestroy(n, v);
    return pid > 0 ? pid : 0;
}

/* Maps the mailbox of process pid (the own one for this process), or gives NULL. */
static struct mbox *open_mailbox(pid_t pid)
{
    if (pid == getpid()) return own;
    char dir[32], link[64], want[96], path[320]; struct mbox *m = NULL; struct dirent *d;
    mb_name(link, sizeof link, pid);
    snprintf(want, sizeof want, "/memfd:%s (deleted)", link);
    snprintf(dir, sizeof dir, "/proc/%d/fd", (int)pid);
    DIR *fds = opendir(dir);
    while (fds && !m && (d = readdir(fds))) {
        snprintf(path, sizeof path, "%.31s/%.255s", dir, d->d_name);
        ssize_t k = readlink(path, link, sizeof link - 1);
        if (k < 0 || (link[k] = 0, strcmp(link, want) != 0)) continue;
        int fd = open(path, O_RDWR);
        if (fd < 0) continue;
        void *p = mmap(NULL, MB_SIZE, PROT_READ | PROT_WRITE, MAP_SHARED, fd, 0);
        close(fd);
        if (p != MAP_FAILED && ((struct mbox *)p)->magic == MB_MAGIC) m = p;
        else if (p != MAP_FAILED) munmap(p, MB_SIZE);
    }
    if (fds) closedir(fds);
    return m;
}

/* Copies the structure and its string into the mailbox; gives the address in the receiver, or 0. */
static uint64_t put(struct mbox *m, const struct cds *c)
{
    uint32_t len = c->lpData ? (uint32_t)strlen(c->lpData) + 1 : 0, area = MB_SIZE - MB_HDR;
    uint32_t need = (sizeof(struct rcds) + len + 15) & ~15u, old, start, next;
    if (need > area / 4) return 0;
    old = __atomic_load_n(&m->next, __ATOMIC_SEQ_CST);
    do {
        start = old % area;
        if (start + need > area) { next = old + (area - start) + need; start = 0; }
        else next = old + need;
    } while (!__atomic_compare_exchange_n(&m->next, &old, next, 0, __ATOMIC_SEQ_CST, __ATOMIC_SEQ_CST));
    char *at = (char *)m + MB_HDR + start;
    uint64_t addr = m->base + MB_HDR + start;
    struct rcds r = { c->dwData, c->cbData, len ? addr + sizeof r : 0 };
    if (len) memcpy(at + sizeof r, c->lpData, len);
    memcpy(at, &r, sizeof r);
    __atomic_thread_fence(__ATOMIC_SEQ_CST);
    return addr;
}

int SendMessageA(int hWnd, int msg, int wParam, const struct cds *lParam)
{
    int ok = 0;
    if (hWnd <= 0 || msg != WM_COPYDATA || !lParam) return 0;
    pthread_mutex_lock(&lock);
    pid_t pid = display() ? window_pid((Window)hWnd) : 0;
    struct mbox *m = pid ? open_mailbox(pid) : NULL;
    uint64_t addr = m ? put(m, lParam) : 0;
    if (addr) {
        XEvent ev; memset(&ev, 0, sizeof ev);
        ev.xclient.type = ClientMessage;
        ev.xclient.window = (Window)hWnd;
        ev.xclient.message_type = XInternAtom(dpy, "_SWF_PostMessageAtom", False);
        ev.xclient.format = 32;
        ev.xclient.data.l[0] = hWnd;
        ev.xclient.data.l[1] = msg;
        ev.xclient.data.l[2] = wParam;
        ev.xclient.data.l[3] = (long)addr;
        XSendEvent(dpy, (Window)hWnd, False, NoEventMask, &ev);
        XSync(dpy, False);
        ok = !xerr;
    }
    if (m && m != own) munmap(m, MB_SIZE);
    pthread_mutex_unlock(&lock);
    return ok;
}
int SendMessage(int h, int m, int w, const struct cds *l) { return SendMessageA(h, m, w, l); }

static void *lower_later(void *arg)
{
    usleep(200000);
    pthread_mutex_lock(&lock);
    if (display()) { XLowerWindow(dpy, (Window)arg); XSync(dpy, False); }
    pthread_mutex_unlock(&lock);
    return NULL;
}

/* SetWindowPos as C_ProcMessage declares it; only HWND_BOTTOM (1) is served. */
int SetWindowPos(Window hWnd, long after, int x, int y, int cx, int cy, unsigned flags)
{
    (void)x; (void)y; (void)cx; (void)cy; (void)flags;
    if (after != 1) return 0;
    pthread_mutex_lock(&lock);
    Display *d = display();
    Window root = 0, parent = 0, *kids = NULL;
    unsigned n;
    int ok = d && XQueryTree(d, hWnd, &root, &parent, &kids, &n) && !xerr;
    pthread_mutex_unlock(&lock);
    if (kids) XFree(kids);
    pthread_t t;
    if (ok && (ok = pthread_create(&t, NULL, lower_later, (void *)(parent == root ? hWnd : parent)) == 0))
        pthread_detach(t);
    return ok;
}
