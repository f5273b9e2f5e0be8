/* Stand-in for each program that Connect starts (OutlookSignature, Macro Express, Outlook): it does
   nothing and stays running until it is ended, so that Connect finds a process of its name. */
#include <unistd.h>

int main(void)
{
    for (;;)
        pause();
}
