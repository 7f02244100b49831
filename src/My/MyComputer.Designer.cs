namespace Media_Player.My
{
    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
        [System.Diagnostics.DebuggerHidden()]
        public MyComputer()
        {
        }
    }
}
