/*
 * Declares four enumerations naming pen and brush styles, menu items and tool buttons, each giving
 * its members explicit values that count up from zero without gaps.
 */
using System.ServiceModel;
using System.Windows.Forms;

using WinComeleo.Properties;
using System.Drawing.Imaging;

namespace WinComeleo.Components
{
    internal enum PenStyles
    {
        BoxDarkLine = 0,
        BoxDarkDarkLine = 1,
        BoxBlackLine = 2,
        BoxLightLine = 3,
        BoxLightLightLine = 4,
        BorderTotalZero = 5,
        Separator = 6,
        Orange = 7
    }

    internal enum BrushStyles
    {
        BackNormal = 0,
        BackSelected = 1,
        TextNormal = 2,
        TextSelected = 3,
        TextGrayed = 4,
        TextRed = 5,
        TextWhite = 6
    }

    public enum MenuItems
    {
        Cut = 0,
        Copy = 1,
        Paste = 2,
        Delete = 3,
        SelectAll = 4,
        Print = 5
    }

    /// <summary>
    /// Separator takes value 6 like any other member, so Upload comes after it at 7.
    /// </summary>
    public enum ToolButtons
    {
        Accept = 0,
        Cancel = 1,
        AddNew = 2,
        AddNewPos = 3,
        Delete = 4,
        Modify = 5,
        Separator = 6,
        Upload = 7
    }
}
