/*
 * Sets the borderless, centred window's size, colour and icon and wires its open, mousemove and
 * clicked handlers. It then lays out tab_1 with three pages of identical position and size for
 * sort, filter and find. The tab's selectionchanged handler stores the new page number in the
 * window's il_page, and the OK and delete buttons read that number to decide whether to sort,
 * filter or find.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer
{
	public partial class c__w_dwfun
	{
		private void _init ()
		{
			Width = new PBInt(2793);
			Height = new PBInt(840);
			Border = new PBBoolean(false);
			BackColor = new PBLong(255);
			Icon = new PBString("AppIcon!");
			Center = new PBBoolean(true);
			OpenEvent += new PBM_EventHandler(open);
			MouseMoveEvent += new PBM_EventHandler_uii(mousemove);
			ClickedEvent += new PBM_EventHandler_uii(clicked);
		}
		public partial class c__tab_1
		{
			private void _init ()
			{
				Y = new PBInt(60);
				Width = new PBInt(2793);
				Height = new PBInt(780);
				TabOrder = new PBInt(10);
				TextSize = new PBInt(-12);
				Weight = new PBInt(700);
				FaceName = new PBString("宋体");
				BackColor = new PBLong(67108864);
				RaggedRight = new PBBoolean(true);
				FocusOnButtonDown = new PBBoolean(true);
				// The sort page is the one selected when the tab first shows.
				SelectedTab = new PBInt(1);
				ID = "tab_1";
				SelectionChangedEvent += new PBM_EventHandler_ii(selectionchanged);
				((PBWindowObject) this).OnInitialUpdate();
			}
			public partial class c__tabpage_1
			{
				/// <summary>
				/// Every page's _init sets the same X, Y and size, so only the tab text and ID
				/// differ between the pages.
				/// </summary>
				private void _init ()
				{
					X = new PBInt(18);
					Y = new PBInt(112);
					Width = new PBInt(2757);
					Height = new PBInt(652);
					BackColor = new PBLong(67108864);
					Text = new PBString("排序");
					TabTextColor = new PBLong(33554432);
					PictureMaskColor = new PBLong(536870912);
					ID = "tabpage_1";
					((PBWindowObject) this).OnInitialUpdate();
				}
			}
			public partial class c__tabpage_2
			{
				private void _init ()
				{
					X = new PBInt(18);
					Y = new PBInt(112);
					Width = new PBInt(2757);
					Height = new PBInt(652);
					BackColor = new PBLong(67108864);
					Text = new PBString("过滤");
					TabTextColor = new PBLong(33554432);
					PictureMaskColor = new PBLong(536870912);
					ID = "tabpage_2";
					((PBWindowObject) this).OnInitialUpdate();
				}
			}
			public partial class c__tabpage_3
			{
				private void _init ()
				{
					X = new PBInt(18);
					Y = new PBInt(112);
					Width = new PBInt(2757);
					Height = new PBInt(652);
					BackColor = new PBLong(67108864);
					Text = new PBString("查找");
					TabTextColor = new PBLong(33554432);
					PictureMaskColor = new PBLong(536870912);
					ID = "tabpage_3";
					((PBWindowObject) this).OnInitialUpdate();
				}
			}
		}
	}
}
