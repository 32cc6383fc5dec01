/* Stand-in for wininet.dll, built as libwininet.so: the four functions that clsStockQuote
   declares, with the HTTP GET handed to libcurl. libcurl honours http_proxy, the Linux form of
   INTERNET_OPEN_TYPE_PRECONFIG. Handles are small integers; a failure is a 0 handle. */
#include <curl/curl.h>
#include <stdlib.h>
#include <string.h>

#define HANDLES 64

static struct { int used; char *data; size_t len, pos; } handles[HANDLES];

static int new_handle(void)
{
    for (int h = 1; h < HANDLES; h++)
        if (!handles[h].used) {
            memset(&handles[h], 0, sizeof handles[h]);
            handles[h].used = 1;
            return h;
        }
    return 0;
}

static size_t keep(char *chunk, size_t size, size_t count, void *user)
{
    int h = *(int *)user;
    size_t n = size * count;
    char *data = realloc(handles[h].data, handles[h].len + n);
    if (!data)
        return 0;
    memcpy(data + handles[h].len, chunk, n);
    handles[h].data = data;
    handles[h].len += n;
    return n;
}

int InternetCloseHandle(int h)
{
    if (h <= 0 || h >= HANDLES || !handles[h].used)
        return 0;
    free(handles[h].data);
    handles[h].used = 0;
    return 1;
}

int InternetOpenA(const char *agent, int access_type, const char *proxy, const char *bypass, int flags)
{
    return new_handle();
}

int InternetOpenUrlA(int session, const char *url, const char *headers, int length, int flags, int context)
{
    if (session <= 0 || session >= HANDLES || !handles[session].used)
        return 0;
    int h = new_handle();
    CURL *curl = curl_easy_init();
    if (!h || !curl) {
        InternetCloseHandle(h);
        return 0;
    }
    curl_easy_setopt(curl, CURLOPT_URL, url);
    curl_easy_setopt(curl, CURLOPT_WRITEFUNCTION, keep);
    curl_easy_setopt(curl, CURLOPT_WRITEDATA, &h);
    CURLcode result = curl_easy_perform(curl);
    curl_easy_cleanup(curl);
    if (result != CURLE_OK) {
        InternetCloseHandle(h);
        return 0;
    }
    return h;
}

int InternetReadFile(int h, char *buffer, int to_read, int *read)
{
    *read = 0;
    if (h <= 0 || h >= HANDLES || !handles[h].used)
        return 0;
    size_t n = handles[h].len - handles[h].pos;
    if (n > (size_t)to_read)
        n = to_read;
    memcpy(buffer, handles[h].data + handles[h].pos, n);
    handles[h].pos += n;
    *read = (int)n;
    return 1;
}
