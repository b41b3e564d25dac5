/* Stand-in for k8055d.dll (Velleman K8055 USB board), written from this program's calls (K8055.vb,
   Lights.vb). A board is a device: one simulated card at address 0 keeps its 8 digital outputs
   and reports them on standard error whenever they change. */
#include <stdio.h>
#include <stdint.h>

static int opened;
static unsigned outputs;

static void report(unsigned now)
{
    if (now == outputs) return;
    outputs = now;
    fprintf(stderr, "k8055: outputs");
    for (int ch = 1; ch <= 8; ch++) fprintf(stderr, " %d:%s", ch, outputs >> (ch - 1) & 1 ? "on" : "off");
    fprintf(stderr, "\n");
}

int32_t SearchDevices(void) { return 1; } /* bit 0: card at address 0 */

int64_t OpenDevice(int64_t addr)
{
    opened = addr == 0;
    return opened ? 0 : -1;
}

void CloseDevice(void) { opened = 0; }

int32_t SetDigitalChannel(int64_t ch)
{
    if (!opened || ch < 1 || ch > 8) return -1;
    report(outputs | 1u << (ch - 1));
    return 0;
}

int32_t ClearDigitalChannel(int64_t ch)
{
    if (!opened || ch < 1 || ch > 8) return -1;
    report(outputs & ~(1u << (ch - 1)));
    return 0;
}

void ClearAllDigital(void) { if (opened) report(0); }
