/* Stands in for CopyFileEx of kernel32.dll (Windows): copies a file and calls the progress routine. */
#include <stdio.h>

typedef int (*progress_routine)(long long total, long long done, long long stream_size,
    long long stream_done, int stream, int reason, int src, int dst, int data);

static void slashes(const char *in, char *out)
{
    for (; *in; in++, out++)
        *out = *in == '\\' ? '/' : *in;
    *out = 0;
}

int CopyFileEx(const char *existing, const char *new_name, progress_routine progress,
    int data, int cancel, int flags)
{
    static char buf[1 << 20];
    char src_path[4096], dst_path[4096];
    long long total, done = 0;
    size_t n;
    FILE *src, *dst;

    slashes(existing, src_path);
    slashes(new_name, dst_path);
    src = fopen(src_path, "rb");
    if (!src)
        return 0;
    dst = fopen(dst_path, "wb");
    if (!dst) {
        fclose(src);
        return 0;
    }
    fseek(src, 0, SEEK_END);
    total = ftell(src);
    fseek(src, 0, SEEK_SET);
    /* the first call comes as the stream starts (CALLBACK_STREAM_SWITCH), before any byte */
    if (progress && progress(total, 0, total, 0, 1, 1, 0, 0, data) != 0) {
        fclose(src);
        fclose(dst);
        return 0;
    }
    while ((n = fread(buf, 1, sizeof buf, src)) > 0) {
        if (fwrite(buf, 1, n, dst) != n)
            break;
        done += n;
        if (progress && progress(total, done, total, done, 1, 0, 0, 0, data) != 0)
            break;
    }
    fclose(src);
    fclose(dst);
    /* n is 0 only when the whole file was read and written */
    return n == 0 && done == total;
}
