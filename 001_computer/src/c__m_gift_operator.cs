/*
 * Specialises the c__m_gift_main menu for the PowerBuilder menu named m_gift_operator by mirroring
 * its tree of cascading items with nested subclasses. Each parent class hides its inherited item
 * properties with `new` properties typed to its own nested subclasses, reading and writing the
 * same base storage, so callers get the narrower type without a second field. When the top-level
 * create event fires, the menu sets itself up as a Menu, stores itself on the current application
 * object and then runs the inherited create. Each nested item that overrides create sets itself up
 * as a cascade before its inherited create, and many then set their toolbar visibility. All
 * destroy handlers pass straight to the base.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Reporting;
using Sybase.PowerBuilder.Web.UI;
using Sybase.PowerBuilder.Web;
using Sybase.PowerBuilder.ASP.Tags;

[PBGroup("m_gift_operator",PBGroupType.Menu,@"c:\311\311.pbl")]
public partial class c__m_gift_operator : c__m_gift_main
{
	/// <summary>
	/// Hides the inherited m_base with a property typed to the nested c__m_base. The getter casts
	/// whatever the base class stores: null passes through as null, and an item of any other type
	/// throws InvalidCastException. The setter writes through to base.m_base, so both views share
	/// one storage slot and stay in step.
	/// </summary>
	public new c__m_gift_operator.c__m_base m_base
	{
		get { return (c__m_gift_operator.c__m_base)(base.m_base); }
		set { base.m_base = value; }
	}

	/// <summary>
	/// Same typed view over the inherited m_会员号码 slot. The cast in the getter only succeeds when
	/// the base holds a c__m_gift_operator.c__m_会员号码 or null.
	/// </summary>
	public new c__m_gift_operator.c__m_会员号码 m_会员号码
	{
		get { return (c__m_gift_operator.c__m_会员号码)(base.m_会员号码); }
		set { base.m_会员号码 = value; }
	}

	/// <summary>
	/// Typed view over base.m_operate. Reading it assumes the stored item was created as the nested
	/// c__m_operate below.
	/// </summary>
	public new c__m_gift_operator.c__m_operate m_operate
	{
		get { return (c__m_gift_operator.c__m_operate)(base.m_operate); }
		set { base.m_operate = value; }
	}

	/// <summary>
	/// Typed view over base.m_window. The setter accepts only the nested c__m_window, while the
	/// base slot itself keeps its wider type.
	/// </summary>
	public new c__m_gift_operator.c__m_window m_window
	{
		get { return (c__m_gift_operator.c__m_window)(base.m_window); }
		set { base.m_window = value; }
	}

	#region event handlers

	/// <summary>
	/// The PBEvent attribute binds this override to the PowerBuilder event named create.
	/// </summary>
	[PBEvent("create")]
	public override void create()
	{
	    // Runs first so the object is initialised as a top-level Menu before anything else touches
	    // it. Every nested item below uses MenuCascade instead.
	    base.InitMenu(PBMenu.MenuType.Menu);
		// Stores this instance on the application object before base.create runs, so anything
		// reached during the inherited create can already find it there. This is a plain
		// assignment, so a second instance replaces the reference to the first.
		c__computer.GetCurrentApplication().m_gift_operator = this;
		//Invoke the super class constructor
		base.create();
	}

	/// <summary>
	/// Bound to the destroy event and hands it straight to the inherited handler.
	/// </summary>
	[PBEvent("destroy")]
	public override void destroy()
	{
		//Invoke the super class constructor
		base.destroy();
	}

	#endregion

	/// <summary>
	/// The constructor only calls _init. The create and destroy work is reached through the
	/// PBEvent-bound handlers.
	/// </summary>
	public c__m_gift_operator()
	{
		_init();
	}

	#region subobject classes
	public partial class c__m_base : c__m_gift_main.c__m_base
	{
		/// <summary>
		/// Typed view over base.m_. As with every property here, a stored item of a different type
		/// makes the getter throw rather than return null.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_ m_
		{
			get { return (c__m_gift_operator.c__m_base.c__m_)(base.m_); }
			set { base.m_ = value; }
		}

		/// <summary>
		/// Typed view over base.m_次分类有效期报警, returning the nested subclass of the same name.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_次分类有效期报警 m_次分类有效期报警
		{
			get { return (c__m_gift_operator.c__m_base.c__m_次分类有效期报警)(base.m_次分类有效期报警); }
			set { base.m_次分类有效期报警 = value; }
		}

		/// <summary>
		/// Returns the nested class that declares no event handlers of its own, so its behaviour
		/// comes entirely from c__m_gift_main.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_查询次分类初始扣率是否一致 m_查询次分类初始扣率是否一致
		{
			get { return (c__m_gift_operator.c__m_base.c__m_查询次分类初始扣率是否一致)(base.m_查询次分类初始扣率是否一致); }
			set { base.m_查询次分类初始扣率是否一致 = value; }
		}

		public new c__m_gift_operator.c__m_base.c__m_单品积分系数修正 m_单品积分系数修正
		{
			get { return (c__m_gift_operator.c__m_base.c__m_单品积分系数修正)(base.m_单品积分系数修正); }
			set { base.m_单品积分系数修正 = value; }
		}

		/// <summary>
		/// The identifier spells a hyphen as _u002d_. The nested class carries a PBName attribute
		/// mapping it back to the PowerBuilder name m_-4ee.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m__u002d_4ee m__u002d_4ee
		{
			get { return (c__m_gift_operator.c__m_base.c__m__u002d_4ee)(base.m__u002d_4ee); }
			set { base.m__u002d_4ee = value; }
		}

		/// <summary>
		/// Typed view over base.m_未生效倒扣率查询. Its nested class adds no handlers.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_未生效倒扣率查询 m_未生效倒扣率查询
		{
			get { return (c__m_gift_operator.c__m_base.c__m_未生效倒扣率查询)(base.m_未生效倒扣率查询); }
			set { base.m_未生效倒扣率查询 = value; }
		}

		/// <summary>
		/// Typed view over base.m_1. The nested c__m_1 below adds nothing beyond its base type.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_1 m_1
		{
			get { return (c__m_gift_operator.c__m_base.c__m_1)(base.m_1); }
			set { base.m_1 = value; }
		}

		/// <summary>
		/// Typed view over base.m_quit. The nested class hides this item from the toolbar after
		/// create.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_quit m_quit
		{
			get { return (c__m_gift_operator.c__m_base.c__m_quit)(base.m_quit); }
			set { base.m_quit = value; }
		}

		/// <summary>
		/// Typed view over base.m_0, following the same cast-on-read, write-through pattern.
		/// </summary>
		public new c__m_gift_operator.c__m_base.c__m_0 m_0
		{
			get { return (c__m_gift_operator.c__m_base.c__m_0)(base.m_0); }
			set { base.m_0 = value; }
		}

		#region event handlers

		/// <summary>
		/// Sets up m_base as a cascade before the inherited create runs. Unlike its m_quit child,
		/// it does not touch ToolbarItemVisible, so the value left by the inherited create stands.
		/// </summary>
		[PBEvent("create")]
		public override void create()
		{
		    base.InitMenu(PBMenu.MenuType.MenuCascade);
			//Invoke the super class constructor
			base.create();
		}

		[PBEvent("destroy")]
		public override void destroy()
		{
			//Invoke the super class constructor
			base.destroy();
		}


		#endregion

		/// <summary>
		/// Constructor for the cascade. The typed properties above only work once the base slots
		/// hold the nested types declared in this class.
		/// </summary>
		public c__m_base()
		{
			_init();
		}

		public partial class c__m_ : c__m_gift_main.c__m_base.c__m_
		{
			#region event handlers

			/// <summary>
			/// Cascade set-up followed by the inherited create. No toolbar setting is made, so
			/// c__m_'s visibility comes from the base.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			/// <summary>
			/// Constructor delegates to _init, as every item class in this file does.
			/// </summary>
			public c__m_()
			{
				_init();
			}

		}
		public partial class c__m_次分类有效期报警 : c__m_gift_main.c__m_base.c__m_次分类有效期报警
		{
			#region event handlers

			/// <summary>
			/// Cascade set-up, then the inherited create. Toolbar visibility is left as the base
			/// sets it.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_次分类有效期报警()
			{
				// No fields are set here beyond what _init does.
				_init();
			}

		}
		[PBName("m_-4ee")]
		public partial class c__m__u002d_4ee : c__m_gift_main.c__m_base.c__m__u002d_4ee
		{
			#region event handlers

			/// <summary>
			/// Because C# identifiers cannot contain '-', the class name uses _u002d_. The PBName
			/// attribute on the class keeps the PowerBuilder name m_-4ee for the runtime. The
			/// handler itself only does the cascade set-up and the inherited create.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m__u002d_4ee()
			{
				_init();
			}

		}
		public partial class c__m_quit : c__m_gift_main.c__m_base.c__m_quit
		{
			#region event handlers

			/// <summary>
			/// Same sequence as its siblings, plus a toolbar setting at the end.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// Assigned after base.create, so false is the value left once the inherited create
				// has run. This keeps m_quit off the toolbar even if the base turned it on.
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_quit()
			{
				_init();
			}

		}
		/// <summary>
		/// Not partial and without create or destroy overrides, so the c__m_gift_main handlers run
		/// unchanged. The type exists so the typed property above has a target, which means the
		/// base slot must hold an instance of it for the cast to succeed.
		/// </summary>
		public class c__m_查询次分类初始扣率是否一致 : c__m_gift_main.c__m_base.c__m_查询次分类初始扣率是否一致
		{
			/// <summary>
			/// Private and empty, so construction adds nothing to what the base constructor already
			/// does.
			/// </summary>
			private void _init()
			{
			}

			public c__m_查询次分类初始扣率是否一致()
			{
				_init();
			}
		}
		/// <summary>
		/// Another pass-through item: no event overrides. Its only role is to be the narrower type
		/// returned by m_单品积分系数修正.
		/// </summary>
		public class c__m_单品积分系数修正 : c__m_gift_main.c__m_base.c__m_单品积分系数修正
		{
			private void _init()
			{
			}

			public c__m_单品积分系数修正()
			{
				_init();
			}
		}
		/// <summary>
		/// Pass-through item whose behaviour is wholly inherited. The empty _init means the
		/// constructor adds no state.
		/// </summary>
		public class c__m_未生效倒扣率查询 : c__m_gift_main.c__m_base.c__m_未生效倒扣率查询
		{
			private void _init()
			{
			}

			public c__m_未生效倒扣率查询()
			{
				_init();
			}
		}
		/// <summary>
		/// Pass-through for m_1. Nothing is overridden or initialised here.
		/// </summary>
		public class c__m_1 : c__m_gift_main.c__m_base.c__m_1
		{
			private void _init()
			{
			}

			public c__m_1()
			{
				_init();
			}
		}
		/// <summary>
		/// Pass-through for m_0, built the same way as the other non-partial items.
		/// </summary>
		public class c__m_0 : c__m_gift_main.c__m_base.c__m_0
		{
			private void _init()
			{
			}

			public c__m_0()
			{
				_init();
			}
		}
	}

	public partial class c__m_operate : c__m_gift_main.c__m_operate
	{
		/// <summary>
		/// The m_operate properties follow one pattern: cast the inherited slot to the nested
		/// subclass on read, and write the narrower type straight through on set.
		/// </summary>
		public new c__m_gift_operator.c__m_operate.c__m_refresh m_refresh
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_refresh)(base.m_refresh); }
			set { base.m_refresh = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_filter m_filter
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_filter)(base.m_filter); }
			set { base.m_filter = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_add m_add
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_add)(base.m_add); }
			set { base.m_add = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_del m_del
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_del)(base.m_del); }
			set { base.m_del = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_modify m_modify
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_modify)(base.m_modify); }
			set { base.m_modify = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_check m_check
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_check)(base.m_check); }
			set { base.m_check = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_confirm m_confirm
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_confirm)(base.m_confirm); }
			set { base.m_confirm = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_reject m_reject
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_reject)(base.m_reject); }
			set { base.m_reject = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_receive m_receive
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_receive)(base.m_receive); }
			set { base.m_receive = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_cancel m_cancel
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_cancel)(base.m_cancel); }
			set { base.m_cancel = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_finish m_finish
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_finish)(base.m_finish); }
			set { base.m_finish = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_save m_save
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_save)(base.m_save); }
			set { base.m_save = value; }
		}

		/// <summary>
		/// Typed view over base.m_preview. The nested class shows its item on the toolbar.
		/// </summary>
		public new c__m_gift_operator.c__m_operate.c__m_preview m_preview
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_preview)(base.m_preview); }
			set { base.m_preview = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_sum m_sum
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_sum)(base.m_sum); }
			set { base.m_sum = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_print m_print
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_print)(base.m_print); }
			set { base.m_print = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_closeshift m_closeshift
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_closeshift)(base.m_closeshift); }
			set { base.m_closeshift = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_sure m_sure
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_sure)(base.m_sure); }
			set { base.m_sure = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_batset m_batset
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_batset)(base.m_batset); }
			set { base.m_batset = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_indata m_indata
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_indata)(base.m_indata); }
			set { base.m_indata = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_query m_query
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_query)(base.m_query); }
			set { base.m_query = value; }
		}

		/// <summary>
		/// Returns the non-partial c__m_sort, the only item under m_operate without its own create
		/// override.
		/// </summary>
		public new c__m_gift_operator.c__m_operate.c__m_sort m_sort
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_sort)(base.m_sort); }
			set { base.m_sort = value; }
		}

		public new c__m_gift_operator.c__m_operate.c__m_datasave m_datasave
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_datasave)(base.m_datasave); }
			set { base.m_datasave = value; }
		}

		/// <summary>
		/// Typed view over the item whose PowerBuilder name is m_-1, as mapped by the PBName
		/// attribute on the nested class.
		/// </summary>
		public new c__m_gift_operator.c__m_operate.c__m__u002d_1 m__u002d_1
		{
			get { return (c__m_gift_operator.c__m_operate.c__m__u002d_1)(base.m__u002d_1); }
			set { base.m__u002d_1 = value; }
		}

		/// <summary>
		/// Typed view over base.m_exit. Its nested class forces the toolbar item visible.
		/// </summary>
		public new c__m_gift_operator.c__m_operate.c__m_exit m_exit
		{
			get { return (c__m_gift_operator.c__m_operate.c__m_exit)(base.m_exit); }
			set { base.m_exit = value; }
		}

		#region event handlers

		/// <summary>
		/// Sets up m_operate as a cascade before the inherited create, and leaves its own toolbar
		/// flag untouched. Visibility is decided per child below.
		/// </summary>
		[PBEvent("create")]
		public override void create()
		{
		    base.InitMenu(PBMenu.MenuType.MenuCascade);
			//Invoke the super class constructor
			base.create();
		}

		[PBEvent("destroy")]
		public override void destroy()
		{
			//Invoke the super class constructor
			base.destroy();
		}


		#endregion

		public c__m_operate()
		{
			_init();
		}

		public partial class c__m_refresh : c__m_gift_main.c__m_operate.c__m_refresh
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// Set after base.create so true is the value that remains, putting m_refresh on
				// the toolbar. The same pattern applies to filter, add, del, modify, check,
				// confirm, reject, receive, cancel, save, preview, sum, print, closeshift, sure,
				// batset and exit.
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_refresh()
			{
				_init();
			}

		}
		public partial class c__m_filter : c__m_gift_main.c__m_operate.c__m_filter
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_filter()
			{
				_init();
			}

		}
		public partial class c__m_add : c__m_gift_main.c__m_operate.c__m_add
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_add()
			{
				_init();
			}

		}
		public partial class c__m_del : c__m_gift_main.c__m_operate.c__m_del
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// True here also overrides whatever the inherited create assigned, because it is
				// the last write in this handler.
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_del()
			{
				_init();
			}

		}
		public partial class c__m_modify : c__m_gift_main.c__m_operate.c__m_modify
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_modify()
			{
				_init();
			}

		}
		public partial class c__m_check : c__m_gift_main.c__m_operate.c__m_check
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_check()
			{
				_init();
			}

		}
		public partial class c__m_confirm : c__m_gift_main.c__m_operate.c__m_confirm
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// The toolbar flag must come after base.create; writing it before would let the
				// inherited create overwrite it.
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_confirm()
			{
				_init();
			}

		}
		public partial class c__m_reject : c__m_gift_main.c__m_operate.c__m_reject
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_reject()
			{
				_init();
			}

		}
		public partial class c__m_receive : c__m_gift_main.c__m_operate.c__m_receive
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_receive()
			{
				_init();
			}

		}
		public partial class c__m_cancel : c__m_gift_main.c__m_operate.c__m_cancel
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_cancel()
			{
				_init();
			}

		}
		public partial class c__m_finish : c__m_gift_main.c__m_operate.c__m_finish
		{
			#region event handlers

			/// <summary>
			/// Unlike most m_operate items, m_finish sets no toolbar flag, so its visibility is
			/// whatever the inherited create leaves.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_finish()
			{
				_init();
			}

		}
		public partial class c__m_save : c__m_gift_main.c__m_operate.c__m_save
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_save()
			{
				_init();
			}

		}
		public partial class c__m_preview : c__m_gift_main.c__m_operate.c__m_preview
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_preview()
			{
				_init();
			}

		}
		public partial class c__m_sum : c__m_gift_main.c__m_operate.c__m_sum
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_sum()
			{
				_init();
			}

		}
		public partial class c__m_print : c__m_gift_main.c__m_operate.c__m_print
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_print()
			{
				_init();
			}

		}
		public partial class c__m_closeshift : c__m_gift_main.c__m_operate.c__m_closeshift
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_closeshift()
			{
				_init();
			}

		}
		public partial class c__m_sure : c__m_gift_main.c__m_operate.c__m_sure
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_sure()
			{
				_init();
			}

		}
		public partial class c__m_batset : c__m_gift_main.c__m_operate.c__m_batset
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_batset()
			{
				_init();
			}

		}
		public partial class c__m_indata : c__m_gift_main.c__m_operate.c__m_indata
		{
			#region event handlers

			/// <summary>
			/// m_indata likewise skips the toolbar flag and keeps the base's setting.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_indata()
			{
				_init();
			}

		}
		public partial class c__m_query : c__m_gift_main.c__m_operate.c__m_query
		{
			#region event handlers

			/// <summary>
			/// m_query keeps the base's toolbar setting too, because the handler only does the
			/// cascade set-up and the inherited create.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_query()
			{
				_init();
			}

		}
		public partial class c__m_datasave : c__m_gift_main.c__m_operate.c__m_datasave
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// False after base.create keeps m_datasave off the toolbar, in contrast to the
				// save item above, which is set to true.
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_datasave()
			{
				_init();
			}

		}
		[PBName("m_-1")]
		public partial class c__m__u002d_1 : c__m_gift_main.c__m_operate.c__m__u002d_1
		{
			#region event handlers

			/// <summary>
			/// Handler for the item named m_-1 in PowerBuilder. It sets no toolbar flag, so the
			/// base's value stands.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m__u002d_1()
			{
				_init();
			}

		}
		public partial class c__m_exit : c__m_gift_main.c__m_operate.c__m_exit
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// Forced visible after the inherited create, so m_exit always ends creation on the
				// toolbar as far as this handler is concerned.
				this.ToolbarItemVisible = true;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_exit()
			{
				_init();
			}

		}
		/// <summary>
		/// Declares no handlers, so m_sort's create, destroy and toolbar visibility all come from
		/// c__m_gift_main.c__m_operate.c__m_sort.
		/// </summary>
		public class c__m_sort : c__m_gift_main.c__m_operate.c__m_sort
		{
			/// <summary>
			/// Empty and private, so the constructor only runs the base construction.
			/// </summary>
			private void _init()
			{
			}

			public c__m_sort()
			{
				_init();
			}
		}
	}

	public partial class c__m_window : c__m_gift_main.c__m_window
	{
		/// <summary>
		/// The m_window properties cast the inherited slots to the nested classes below. The
		/// setters accept only those nested types.
		/// </summary>
		public new c__m_gift_operator.c__m_window.c__m_h m_h
		{
			get { return (c__m_gift_operator.c__m_window.c__m_h)(base.m_h); }
			set { base.m_h = value; }
		}

		public new c__m_gift_operator.c__m_window.c__m_v m_v
		{
			get { return (c__m_gift_operator.c__m_window.c__m_v)(base.m_v); }
			set { base.m_v = value; }
		}

		public new c__m_gift_operator.c__m_window.c__m_c m_c
		{
			get { return (c__m_gift_operator.c__m_window.c__m_c)(base.m_c); }
			set { base.m_c = value; }
		}

		public new c__m_gift_operator.c__m_window.c__m_l m_l
		{
			get { return (c__m_gift_operator.c__m_window.c__m_l)(base.m_l); }
			set { base.m_l = value; }
		}

		/// <summary>
		/// Typed view over the item named m_-2 in PowerBuilder.
		/// </summary>
		public new c__m_gift_operator.c__m_window.c__m__u002d_2 m__u002d_2
		{
			get { return (c__m_gift_operator.c__m_window.c__m__u002d_2)(base.m__u002d_2); }
			set { base.m__u002d_2 = value; }
		}

		public new c__m_gift_operator.c__m_window.c__m_a m_a
		{
			get { return (c__m_gift_operator.c__m_window.c__m_a)(base.m_a); }
			set { base.m_a = value; }
		}

		/// <summary>
		/// Typed view over the item named m_-3 in PowerBuilder.
		/// </summary>
		public new c__m_gift_operator.c__m_window.c__m__u002d_3 m__u002d_3
		{
			get { return (c__m_gift_operator.c__m_window.c__m__u002d_3)(base.m__u002d_3); }
			set { base.m__u002d_3 = value; }
		}

		public new c__m_gift_operator.c__m_window.c__m_toolbar m_toolbar
		{
			get { return (c__m_gift_operator.c__m_window.c__m_toolbar)(base.m_toolbar); }
			set { base.m_toolbar = value; }
		}

		#region event handlers

		/// <summary>
		/// Cascade set-up, inherited create, then a toolbar flag, in that order.
		/// </summary>
		[PBEvent("create")]
		public override void create()
		{
		    base.InitMenu(PBMenu.MenuType.MenuCascade);
			//Invoke the super class constructor
			base.create();
			// False after base.create hides the m_window item itself from the toolbar, whatever
			// the inherited create chose.
			this.ToolbarItemVisible = false;
		}

		[PBEvent("destroy")]
		public override void destroy()
		{
			//Invoke the super class constructor
			base.destroy();
		}


		#endregion

		public c__m_window()
		{
			_init();
		}

		public partial class c__m_h : c__m_gift_main.c__m_window.c__m_h
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// Assigned after base.create, so the false stays for m_h. The same applies to m_v,
				// m_c, m_l, m_a and m_toolbar below.
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_h()
			{
				_init();
			}

		}
		public partial class c__m_v : c__m_gift_main.c__m_window.c__m_v
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_v()
			{
				_init();
			}

		}
		public partial class c__m_c : c__m_gift_main.c__m_window.c__m_c
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// The final write wins, so m_c ends its create hidden from the toolbar.
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_c()
			{
				_init();
			}

		}
		public partial class c__m_l : c__m_gift_main.c__m_window.c__m_l
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_l()
			{
				_init();
			}

		}
		[PBName("m_-2")]
		public partial class c__m__u002d_2 : c__m_gift_main.c__m_window.c__m__u002d_2
		{
			#region event handlers

			/// <summary>
			/// Handler for the item named m_-2. It sets no toolbar flag, so the base's value
			/// stands.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m__u002d_2()
			{
				_init();
			}

		}
		public partial class c__m_a : c__m_gift_main.c__m_window.c__m_a
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// Hidden from the toolbar once the inherited create has run.
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_a()
			{
				_init();
			}

		}
		[PBName("m_-3")]
		public partial class c__m__u002d_3 : c__m_gift_main.c__m_window.c__m__u002d_3
		{
			#region event handlers

			/// <summary>
			/// Handler for the item named m_-3, doing only the cascade set-up and the inherited
			/// create.
			/// </summary>
			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m__u002d_3()
			{
				_init();
			}

		}
		public partial class c__m_toolbar : c__m_gift_main.c__m_window.c__m_toolbar
		{
			#region event handlers

			[PBEvent("create")]
			public override void create()
			{
			    base.InitMenu(PBMenu.MenuType.MenuCascade);
				//Invoke the super class constructor
				base.create();
				// m_toolbar is hidden from the toolbar as well, set last so the inherited create
				// cannot override it.
				this.ToolbarItemVisible = false;
			}

			[PBEvent("destroy")]
			public override void destroy()
			{
				//Invoke the super class constructor
				base.destroy();
			}


			#endregion

			public c__m_toolbar()
			{
				_init();
			}

		}
	}

	/// <summary>
	/// Not partial and without event overrides, so the cascade's create and destroy come from
	/// c__m_gift_main.c__m_会员号码. It still re-types its four child properties to the nested classes
	/// declared here.
	/// </summary>
	public class c__m_会员号码 : c__m_gift_main.c__m_会员号码
	{
		/// <summary>
		/// Cast-on-read view over base.m_会员号码提取. It throws if the base holds an item of another
		/// type.
		/// </summary>
		public new c__m_gift_operator.c__m_会员号码.c__m_会员号码提取 m_会员号码提取
		{
			get { return (c__m_gift_operator.c__m_会员号码.c__m_会员号码提取)(base.m_会员号码提取); }
			set { base.m_会员号码提取 = value; }
		}

		public new c__m_gift_operator.c__m_会员号码.c__m_会员排名 m_会员排名
		{
			get { return (c__m_gift_operator.c__m_会员号码.c__m_会员排名)(base.m_会员排名); }
			set { base.m_会员排名 = value; }
		}

		/// <summary>
		/// Typed view over base.m_2, returning the nested c__m_2.
		/// </summary>
		public new c__m_gift_operator.c__m_会员号码.c__m_2 m_2
		{
			get { return (c__m_gift_operator.c__m_会员号码.c__m_2)(base.m_2); }
			set { base.m_2 = value; }
		}

		public new c__m_gift_operator.c__m_会员号码.c__m_会员单柜累计送分 m_会员单柜累计送分
		{
			get { return (c__m_gift_operator.c__m_会员号码.c__m_会员单柜累计送分)(base.m_会员单柜累计送分); }
			set { base.m_会员单柜累计送分 = value; }
		}

		/// <summary>
		/// Private and empty, so the constructor adds no state beyond the base constructor.
		/// </summary>
		private void _init()
		{
		}

		public c__m_会员号码()
		{
			_init();
		}

		/// <summary>
		/// Pass-through child: no overrides, present only as the target type of m_会员号码提取.
		/// </summary>
		public class c__m_会员号码提取 : c__m_gift_main.c__m_会员号码.c__m_会员号码提取
		{
			private void _init()
			{
			}

			public c__m_会员号码提取()
			{
				_init();
			}
		}
		/// <summary>
		/// Pass-through child for m_会员排名, built the same way.
		/// </summary>
		public class c__m_会员排名 : c__m_gift_main.c__m_会员号码.c__m_会员排名
		{
			private void _init()
			{
			}

			public c__m_会员排名()
			{
				_init();
			}
		}
		/// <summary>
		/// Pass-through child for m_2. Its behaviour is entirely inherited.
		/// </summary>
		public class c__m_2 : c__m_gift_main.c__m_会员号码.c__m_2
		{
			private void _init()
			{
			}

			public c__m_2()
			{
				_init();
			}
		}
		/// <summary>
		/// Pass-through child for m_会员单柜累计送分. Its empty _init means construction adds nothing.
		/// </summary>
		public class c__m_会员单柜累计送分 : c__m_gift_main.c__m_会员号码.c__m_会员单柜累计送分
		{
			private void _init()
			{
			}

			public c__m_会员单柜累计送分()
			{
				_init();
			}
		}

}
	#endregion
}
