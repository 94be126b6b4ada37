/*
 * Declares an empty class with only a public parameterless constructor.
 */
namespace WinComeleo.Utils {
  public class Constants {
    public Constants() {
    }
  }
}
