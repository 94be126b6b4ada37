/*
 * Declares enum sets; ToolButtons values travel as the wParam of a posted button-state message.
 */
namespace ZenteDor.Components
{
    enum BrushStyles { BackNormal, BackSelected, TextNormal, TextSelected }
    enum PenStyles { BoxDarkLine, BoxDarkDarkLine, BoxLightLine, BoxLightLightLine, Separator }

    public enum ToolButtons { Accept, Cancel, AddNew, Delete, Modify }
}  // namespace
