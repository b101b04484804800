/*
 * Defines the grid theme named WindowsXP.Blue, whose resources come from this class's own
 * assembly.
 */
using System.Reflection;

namespace Xceed.Grid.UIStyle.WindowsXP.Blue
{
	public class WindowsXPBlue : WindowsXPTheme
	{
		public WindowsXPBlue()
			: base( "WindowsXP.Blue", Assembly.GetAssembly( typeof( WindowsXPBlue ) ) )
		{
		}
	}
}
