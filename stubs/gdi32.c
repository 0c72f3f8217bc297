/* GDI32 stand-in for PrinterHelper.GetDeviceCaps under Mono: a printer device context with no
   unprintable margin (physical offsets 0) and a resolution of 600 dots per inch. */
#define LOGPIXELSX 88
#define LOGPIXELSY 90

int GetDeviceCaps(void *hdc, int index)
{
    return (index == LOGPIXELSX || index == LOGPIXELSY) ? 600 : 0;
}
