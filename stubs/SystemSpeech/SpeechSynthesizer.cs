// Stand-in for System.Speech's SpeechSynthesizer, written from this program's calls (Sounds.vb,
// frmMain.vb). A speech engine is a device: the text it is asked to say goes to standard error.
using System;

namespace System.Speech.Synthesis
{
    public class SpeechSynthesizer
    {
        public void SpeakAsync(string textToSpeak)
        {
            Console.Error.WriteLine("Speech: " + textToSpeak);
        }
    }
}
