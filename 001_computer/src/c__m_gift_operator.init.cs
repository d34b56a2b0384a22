/*
 * Supplies empty _init bodies for the m_gift_operator menu, which both base window classes name,
 * and for its nested item classes, so initialization does nothing at any level. These nested types
 * share simple names with those in c__m_gift_main, but they are distinct types because each is
 * nested in a different outer class.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__m_gift_operator
{
	/// <summary>
	/// Declaring _init here means no other part of this partial class may declare a parameterless
	/// _init too, so setup for this level has to go in this body.
	/// </summary>
	private void _init () { }
	public partial class c__m_base
	{
		private void _init () { }
		public partial class c__m_ { private void _init () { } }
		public partial class c__m_次分类有效期报警 { private void _init () { } }
		public partial class c__m__u002d_4ee { private void _init () { } }
		public partial class c__m_quit { private void _init () { } }
	}
	public partial class c__m_operate
	{
		private void _init () { }
		public partial class c__m_refresh { private void _init () { } }
		public partial class c__m_filter { private void _init () { } }
		public partial class c__m_add { private void _init () { } }
		public partial class c__m_del { private void _init () { } }
		public partial class c__m_modify { private void _init () { } }
		public partial class c__m_check { private void _init () { } }
		public partial class c__m_confirm { private void _init () { } }
		public partial class c__m_reject { private void _init () { } }
		public partial class c__m_receive { private void _init () { } }
		public partial class c__m_cancel { private void _init () { } }
		public partial class c__m_finish { private void _init () { } }
		public partial class c__m_save { private void _init () { } }
		public partial class c__m_preview { private void _init () { } }
		public partial class c__m_sum { private void _init () { } }
		public partial class c__m_print { private void _init () { } }
		public partial class c__m_closeshift { private void _init () { } }
		public partial class c__m_sure { private void _init () { } }
		public partial class c__m_batset { private void _init () { } }
		public partial class c__m_indata { private void _init () { } }
		public partial class c__m_query { private void _init () { } }
		public partial class c__m_datasave { private void _init () { } }
		public partial class c__m__u002d_1 { private void _init () { } }
		public partial class c__m_exit { private void _init () { } }
	}
	public partial class c__m_window
	{
		/// <summary>
		/// These empty bodies give the window-arranging items no caption or click handler, unlike
		/// their namesakes in c__m_gift_main.
		/// </summary>
		private void _init () { }
		public partial class c__m_h { private void _init () { } }
		public partial class c__m_v { private void _init () { } }
		public partial class c__m_c { private void _init () { } }
		public partial class c__m_l { private void _init () { } }
		public partial class c__m__u002d_2 { private void _init () { } }
		public partial class c__m_a { private void _init () { } }
		public partial class c__m__u002d_3 { private void _init () { } }
		public partial class c__m_toolbar { private void _init () { } }
	}
}
