/* Stand-in for the Windows DLL entry points the program calls (shell32 ShellExecuteA, kernel32 Sleep/Get/SetFileAttributesA, user32 SetWindowPos, advapi32 RegOpenKeyExA/RegQueryValueExA/RegCloseKey); mapped with <dllmap> in App.config. */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>

#define SE_ERR_FNF 2
#define SE_ERR_NOASSOC 31
#define INVALID_FILE_ATTRIBUTES (-1)
#define FILE_ATTRIBUTE_READONLY 0x1
#define FILE_ATTRIBUTE_HIDDEN 0x2
#define FILE_ATTRIBUTE_DIRECTORY 0x10
#define FILE_ATTRIBUTE_ARCHIVE 0x20
#define ERROR_FILE_NOT_FOUND 2

/* A Windows path as a native one: backslashes become slashes. The caller frees the copy. */
static char *native_path(const char *p)
{
	char *s = strdup(p ? p : "");
	for (char *c = s; s && *c; c++)
		if (*c == '\\')
			*c = '/';
	return s;
}

static int is_url(const char *p)
{
	return strstr(p, "://") != NULL || strncmp(p, "mailto:", 7) == 0;
}

/* True when the desktop's opener is on the PATH. */
static int have_opener(void)
{
	const char *path = getenv("PATH");
	char buf[4096];
	if (!path)
		return 0;
	while (*path) {
		size_t n = strcspn(path, ":");
		if (n > 0 && n < sizeof buf - 10) {
			memcpy(buf, path, n);
			strcpy(buf + n, "/xdg-open");
			if (access(buf, X_OK) == 0)
				return 1;
		}
		path += n;
		if (*path == ':')
			path++;
	}
	return 0;
}

/* Opens a document, folder or URL with the desktop's opener (xdg-open), without waiting for it.
   Returns a value above 32 when the opener was started, as ShellExecute does; 2 when the file is
   not there, 31 when there is no opener. */
int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show)
{
	if (!file || !*file)
		return SE_ERR_FNF;
	char *target = is_url(file) ? strdup(file) : native_path(file);
	char *cwd = native_path(dir);
	int ret = 42;
	if (!is_url(target) && access(target, F_OK) != 0)
		ret = SE_ERR_FNF;
	else if (!have_opener())
		ret = SE_ERR_NOASSOC;
	else {
		pid_t pid = fork();
		if (pid == 0) {
			/* a second fork, so the opener is not left for this process to reap */
			if (fork() == 0) {
				int fd = open("/dev/null", O_RDWR);
				setsid();
				if (fd >= 0) {
					dup2(fd, 0);
					dup2(fd, 1);
					dup2(fd, 2);
				}
				if (cwd && *cwd && chdir(cwd) != 0) {
					/* stay where we are */
				}
				execlp("xdg-open", "xdg-open", target, (char *)NULL);
				_exit(127);
			}
			_exit(0);
		}
		if (pid < 0)
			ret = SE_ERR_NOASSOC;
		else
			while (waitpid(pid, NULL, 0) < 0 && errno == EINTR)
				;
	}
	free(target);
	free(cwd);
	return ret;
}

void Sleep(int ms)
{
	struct timespec t = { ms / 1000, (long)(ms % 1000) * 1000000L };
	while (nanosleep(&t, &t) < 0 && errno == EINTR)
		;
}

int GetFileAttributesA(const char *name)
{
	char *p = native_path(name);
	struct stat st;
	int attr = INVALID_FILE_ATTRIBUTES;
	if (p && stat(p, &st) == 0) {
		const char *base = strrchr(p, '/');
		base = base ? base + 1 : p;
		attr = S_ISDIR(st.st_mode) ? FILE_ATTRIBUTE_DIRECTORY : FILE_ATTRIBUTE_ARCHIVE;
		if (!(st.st_mode & S_IWUSR))
			attr |= FILE_ATTRIBUTE_READONLY;
		if (base[0] == '.')
			attr |= FILE_ATTRIBUTE_HIDDEN;
	}
	free(p);
	return attr;
}

/* Only the read-only attribute has a meaning here: it takes away or gives back write permission. */
int SetFileAttributesA(const char *name, int attr)
{
	char *p = native_path(name);
	struct stat st;
	int ok = 0;
	if (p && stat(p, &st) == 0) {
		mode_t m = st.st_mode & 07777;
		m = (attr & FILE_ATTRIBUTE_READONLY) ? (m & ~(S_IWUSR | S_IWGRP | S_IWOTH)) : (m | S_IWUSR);
		ok = chmod(p, m) == 0;
	}
	free(p);
	return ok;
}

/* Window order is left to the window manager. */
int SetWindowPos(int hwnd, int after, int x, int y, int cx, int cy, int flags)
{
	return 1;
}

/* There is no Windows registry: every key is missing but HKCU Control Panel\International, which a Windows host
   always has; its sCountry and sShortDate come from WINAPI_STANDIN_SCOUNTRY and WINAPI_STANDIN_SSHORTDATE
   (default "United States" and "M/d/yyyy"). */
#define HKEY_CURRENT_USER ((int)0x80000001)
#define INTERNATIONAL_KEY 0x1001
#define ERROR_MORE_DATA 234

int RegOpenKeyExA(int key, const char *sub, int opts, int sam, int *result)
{
	size_t n = sub ? strlen(sub) : 0;
	while (n > 0 && sub[n - 1] == '\\')
		n--;
	int found = key == HKEY_CURRENT_USER && n == 27 && strncasecmp(sub, "Control Panel\\International", n) == 0;
	if (result)
		*result = found ? INTERNATIONAL_KEY : 0;
	return found ? 0 : ERROR_FILE_NOT_FOUND;
}

static const char *setting(const char *variable, const char *fallback)
{
	const char *value = getenv(variable);
	return value ? value : fallback;
}

int RegQueryValueExA(int key, const char *name, int reserved, int *type, char *data, int *size)
{
	const char *value = NULL;
	if (key == INTERNATIONAL_KEY && name && strcasecmp(name, "sCountry") == 0)
		value = setting("WINAPI_STANDIN_SCOUNTRY", "United States");
	else if (key == INTERNATIONAL_KEY && name && strcasecmp(name, "sShortDate") == 0)
		value = setting("WINAPI_STANDIN_SSHORTDATE", "M/d/yyyy");
	if (!value)
		return ERROR_FILE_NOT_FOUND;
	int need = (int)strlen(value) + 1, room = size ? *size : 0;
	if (type)
		*type = 1; /* REG_SZ */
	if (size)
		*size = need;
	if (!data)
		return 0;
	if (room < need)
		return ERROR_MORE_DATA;
	memcpy(data, value, need);
	return 0;
}

int RegCloseKey(int key)
{
	return 0;
}
