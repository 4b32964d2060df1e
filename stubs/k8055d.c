/* Stand-in for k8055d.dll, the driver of the Velleman K8055 USB board, which is a device and has no
   driver here. Built as libk8055d.so, Mono loads it for Lib "k8055d.dll". It keeps the board's outputs
   and prints one line on standard output for each change. */
#include <stdio.h>

static int analog[3] = {-1, -1, -1};
static int digital[9] = {-1, -1, -1, -1, -1, -1, -1, -1, -1};

int OpenDevice(int CardAddress)
{
    printf("OpenDevice %d\n", CardAddress);
    fflush(stdout);
    return CardAddress;
}

void CloseDevice(void)
{
    printf("CloseDevice\n");
    fflush(stdout);
}

void OutputAnalogChannel(int Channel, int Data)
{
    if (Channel < 1 || Channel > 2 || analog[Channel] == Data)
        return;
    analog[Channel] = Data;
    printf("Analog %d = %d\n", Channel, Data);
    fflush(stdout);
}

static void digital_out(int Channel, int On)
{
    if (Channel < 1 || Channel > 8 || digital[Channel] == On)
        return;
    digital[Channel] = On;
    printf("Digital %d %s\n", Channel, On ? "on" : "off");
    fflush(stdout);
}

void SetDigitalChannel(int Channel)
{
    digital_out(Channel, 1);
}

void ClearDigitalChannel(int Channel)
{
    digital_out(Channel, 0);
}
