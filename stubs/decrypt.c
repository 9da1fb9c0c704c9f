/* Stand-in for decrypt.dll, the outside native library that OFChanger calls: not the real
   library and not its format. It is built with gcc into libdecrypt.so, which Mono loads for
   "decrypt.dll". _encrypt scrambles a buffer in place and _decrypt undoes it exactly. */

static unsigned char key(int i)
{
    return (unsigned char)(i * 167 + 13);
}

void _encrypt(unsigned char *buf, int length)
{
    for (int i = 0; i < length; i++)
        buf[i] = (unsigned char)((buf[i] + key(i)) ^ 0xA5);
}

void _decrypt(unsigned char *buf, int length)
{
    for (int i = 0; i < length; i++)
        buf[i] = (unsigned char)((buf[i] ^ 0xA5) - key(i));
}
