namespace AxSysInfoLib {
    /// <summary>
    /// Holder for the ConfigChanged arguments: the old and the new configuration numbers.
    /// </summary>
    public class DSysInfoEvents_ConfigChangedEvent {
        public int oldConfigNum;
        public int newConfigNum;
        public DSysInfoEvents_ConfigChangedEvent(int oldConfigNum, int newConfigNum) {
            this.oldConfigNum = oldConfigNum;
            this.newConfigNum = newConfigNum;
        }

    }
}
