// Stands in for VBRUN, the type library of the Visual Basic 6 run time that the chart controls
// name in their interop declarations; the real one comes only with Visual Basic 6 and is not to be
// had here. It holds only what the solneRa and AxsolneRa declarations use.
namespace VBRUN
{
    /// <summary>
    /// The unit of a control's Scale properties, as the control reports it. Nothing here names a
    /// member; the control's value is passed through as it is.
    /// </summary>
    public enum ScaleModeConstants
    {
    }
}
