namespace Xceed.Grid.UIStyle.WindowsXP.Silver
{
  /// <summary>
  /// The WindowsXPSilver theme class.
  /// </summary>
  public class WindowsXPSilver : WindowsXPTheme
  {
    /// <summary>
    /// Silver theme constructor.
    /// </summary>
    public WindowsXPSilver()
      : base( "WindowsXP.Silver", System.Reflection.Assembly.GetAssembly( typeof( WindowsXPSilver ) ) )
    {
    }
  }
}
