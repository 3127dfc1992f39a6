/*
 * Connects COM connection-point events from server objects to .NET delegates. Sink helper classes
 * implement the dispatch event interfaces and forward each incoming call to a delegate they hold.
 * Event provider classes wrap the source object's IConnectionPointContainer. The first added
 * handler finds the connection point; each handler then gets its own sink, which is Advised and
 * kept in a list with its cookie. Removing a handler Unadvises the first sink whose delegate
 * equals it and releases the connection point when the list had only that sink; Dispose Unadvises
 * all remaining sinks, and add, remove and cleanup all lock on the provider instance.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;

namespace FXServer
{
	/// <summary>
	/// Declared as a dispatch-only interface, so the source reaches these methods through IDispatch
	/// by DispId rather than by vtable slot: a call with DispId 1 lands in ValueChanged and DispId
	/// 2 in ValueChanged2, whatever the method order.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("EF87F8E0-17BB-42a7-B5AE-88F41FE06DF0")]
	public interface IDReadOperatorMessageEvents
	{
		[DispId(1)]
		void ValueChanged(string a);

		/// <summary>
		/// The two arguments are typed object, so each arrives as whatever the runtime produces
		/// from the VARIANT the source sent; callers must check the runtime type before casting.
		/// </summary>
		[DispId(2)]
		void ValueChanged2(object a, object b);
	}
	/// <summary>
	/// Matches ValueChanged exactly so the sink can forward its single string argument unchanged.
	/// </summary>
	public delegate void IDReadOperatorMessageEvents_ValueChangedEventHandler(string a);

	public delegate void IDReadOperatorMessageEvents_ValueChanged2EventHandler(object a, object b);

	/// <summary>
	/// An instance of this class is what gets handed to Advise. ClassInterfaceType.None means COM
	/// sees only the implemented event interface, with no generated class interface. Each instance
	/// has just one of its two delegates set, by whichever add method created it; the other stays
	/// null.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDReadOperatorMessageEvents_SinkHelper : IDReadOperatorMessageEvents
	{
		public IDReadOperatorMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		public IDReadOperatorMessageEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;

		/// <summary>
		/// Cookie returned by Advise for this sink; the remove methods and Cleanup pass it back to
		/// Unadvise to end exactly this subscription.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// The null check matters because the sink is Advised before its delegate is assigned, so a
		/// call arriving in that gap is ignored instead of throwing; a sink created for
		/// ValueChanged2 likewise ignores ValueChanged calls.
		/// </summary>
		public void ValueChanged(string a)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(a);
			}
		}

		public void ValueChanged2(object a, object b)
		{
			if (m_ValueChanged2Delegate != null)
			{
				m_ValueChanged2Delegate(a, b);
			}
		}

		/// <summary>
		/// Internal, so only code in this assembly creates sinks; every field starts empty until an
		/// add method fills the cookie and one delegate.
		/// </summary>
		internal IDReadOperatorMessageEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
			m_ValueChanged2Delegate = null;
		}
	}

	internal sealed partial class IDReadOperatorMessageEvents_EventProvider : global::FXServer.IDReadOperatorMessageEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor and used only by Init to look up the connection point.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Live sinks for both events together. Null before the first add, and again after the last
		/// sink is removed or Cleanup runs; Init recreates it empty.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Null doubles as the "not initialized" flag: the add methods call Init when it is null,
		/// and the remove methods and Cleanup reset it to null on teardown.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the connection point for the interface id in riid and then starts a fresh,
		/// empty sink list. If FindConnectionPoint throws, neither field is assigned, so the next
		/// add tries again.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				224, 248, 135, 239, 187, 23, 167, 66, 181, 174,
				136, 244, 31, 224, 109, 240
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Every call creates its own sink and its own Advise. Adding the same handler twice
		/// therefore makes two subscriptions, each event reaches it twice, and two removes are
		/// needed to drop both.
		/// </summary>
		public void add_ValueChanged(IDReadOperatorMessageEvents_ValueChangedEventHandler handler)
		{
			// Monitor on this is the same lock that lock (this) takes in Cleanup, so adds, removes
			// and cleanup on one provider never interleave.
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadOperatorMessageEvents_SinkHelper iDReadOperatorMessageEvents_SinkHelper = new IDReadOperatorMessageEvents_SinkHelper();
				int pdwCookie = 0;
				// Advise runs before the sink enters the list. If Advise throws, the list never
				// holds a sink without a valid cookie, which Cleanup would otherwise pass to
				// Unadvise.
				m_ConnectionPoint.Advise(iDReadOperatorMessageEvents_SinkHelper, out pdwCookie);
				iDReadOperatorMessageEvents_SinkHelper.m_dwCookie = pdwCookie;
				iDReadOperatorMessageEvents_SinkHelper.m_ValueChangedDelegate = handler;
				m_aEventSinkHelpers.Add(iDReadOperatorMessageEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// A linear search that removes only the first sink whose ValueChanged delegate equals the
		/// handler by delegate equality, so a separately created delegate for the same target and
		/// method also matches; an unmatched handler leaves everything unchanged.
		/// </summary>
		public void remove_ValueChanged(IDReadOperatorMessageEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				// A null list means no add has run yet, or everything was already torn down, so
				// there is nothing to remove.
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				// Count is read before the removal, so the later count <= 1 test means the list
				// held only the sink being removed.
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				while (true)
				{
					IDReadOperatorMessageEvents_SinkHelper iDReadOperatorMessageEvents_SinkHelper = (IDReadOperatorMessageEvents_SinkHelper)m_aEventSinkHelpers[index];
					// Sinks made by add_ValueChanged2 have a null ValueChanged delegate and are
					// skipped here.
					if (iDReadOperatorMessageEvents_SinkHelper.m_ValueChangedDelegate == null || !iDReadOperatorMessageEvents_SinkHelper.m_ValueChangedDelegate.Equals(handler))
					{
						index++;
						if (index >= count)
						{
							break;
						}
						continue;
					}
					m_aEventSinkHelpers.RemoveAt(index);
					m_ConnectionPoint.Unadvise(iDReadOperatorMessageEvents_SinkHelper.m_dwCookie);
					// Example: with sinks [A, B], removing A sees count 2 and keeps the
					// connection. With [A] alone, count is 1, so the connection point is released
					// and both fields are nulled; the next add then calls Init again.
					if (count <= 1)
					{
						// ReleaseComObject accepts only runtime-callable wrappers and throws
						// ArgumentException for other objects, hence the IsComObject check.
						if (Marshal.IsComObject(m_ConnectionPoint))
							Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
					break;
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same steps as add_ValueChanged but fills the ValueChanged2 slot. Both events share one
		/// connection point and one list, so a sink of either kind keeps the connection alive.
		/// </summary>
		public void add_ValueChanged2(IDReadOperatorMessageEvents_ValueChanged2EventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadOperatorMessageEvents_SinkHelper iDReadOperatorMessageEvents_SinkHelper = new IDReadOperatorMessageEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(iDReadOperatorMessageEvents_SinkHelper, out pdwCookie);
				iDReadOperatorMessageEvents_SinkHelper.m_dwCookie = pdwCookie;
				iDReadOperatorMessageEvents_SinkHelper.m_ValueChanged2Delegate = handler;
				m_aEventSinkHelpers.Add(iDReadOperatorMessageEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Matches only on the ValueChanged2 delegate. Count includes ValueChanged sinks, so the
		/// connection point is released only when this sink was the sole entry of either kind.
		/// </summary>
		public void remove_ValueChanged2(IDReadOperatorMessageEvents_ValueChanged2EventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				while (true)
				{
					IDReadOperatorMessageEvents_SinkHelper iDReadOperatorMessageEvents_SinkHelper = (IDReadOperatorMessageEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (iDReadOperatorMessageEvents_SinkHelper.m_ValueChanged2Delegate == null || !iDReadOperatorMessageEvents_SinkHelper.m_ValueChanged2Delegate.Equals(handler))
					{
						index++;
						if (index >= count)
						{
							break;
						}
						continue;
					}
					m_aEventSinkHelpers.RemoveAt(index);
					m_ConnectionPoint.Unadvise(iDReadOperatorMessageEvents_SinkHelper.m_dwCookie);
					if (count <= 1)
					{
						if (Marshal.IsComObject(m_ConnectionPoint))
							Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
					break;
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// The cast throws InvalidCastException if the container does not implement
		/// IConnectionPointContainer. No COM call happens until the first handler is added.
		/// </summary>
		public IDReadOperatorMessageEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		/// <summary>
		/// Explicit interface events route += and -= to the add and remove methods, so
		/// subscriptions made through the interface get the same locking and sink bookkeeping.
		/// </summary>
		event IDReadOperatorMessageEvents_ValueChangedEventHandler IDReadOperatorMessageEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		event IDReadOperatorMessageEvents_ValueChanged2EventHandler IDReadOperatorMessageEvents_Event.ValueChanged2
		{
			add { this.add_ValueChanged2(value); }
			remove { this.remove_ValueChanged2(value); }
		}

		/// <summary>
		/// Does nothing when no connection exists. Otherwise it Unadvises each remaining sink's
		/// cookie, releases the connection point and resets both fields, so a later add starts over
		/// through Init.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadOperatorMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		/// <summary>
		/// Calling Dispose twice is harmless: the second Cleanup finds a null connection point and
		/// returns at once.
		/// </summary>
		public void Dispose()
		{
			Cleanup();
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// A single dispatch event with DispId 1 and two untyped arguments. The provider below follows
	/// the same pattern as the operator-message provider, with one event instead of two.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[Guid("1AC3FAEA-1999-4FDC-9380-F65251B8AC49")]
	[ComImport]
	public interface IDReadDriveErrorEvents
	{
		[DispId(1)]
		void ValueChanged(object a, object b);
	}
	public delegate void IDReadDriveErrorEvents_ValueChangedEventHandler(object a, object b);

	/// <summary>
	/// Forwards the one dispatch callback to its delegate. The cookie from Advise identifies this
	/// sink at Unadvise time.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDReadDriveErrorEvents_SinkHelper : IDReadDriveErrorEvents
	{
		public IDReadDriveErrorEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		/// <summary>
		/// Set by add_ValueChanged right after Advise returns; Unadvise needs it later.
		/// </summary>
		public int m_dwCookie;

		public void ValueChanged(object a, object b)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(a, b);
			}
		}

		internal IDReadDriveErrorEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
		}
	}

	internal sealed partial class IDReadDriveErrorEvents_EventProvider : global::FXServer.IDReadDriveErrorEvents_Event, System.IDisposable
	{
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds one sink per added handler; null whenever no connection point is held.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Requests the connection point for the id in riid, and only after the lookup succeeds
		/// replaces the list with an empty one.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				234,
				250,
				195,
				26,
				153,
				25,
				220,
				79,
				147,
				128,
				246,
				82,
				81,
				184,
				172,
				73
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// One new sink and one Advise per call, under the provider lock; the delegate is stored
		/// after Advise, and the sink's null check covers the gap.
		/// </summary>
		public void add_ValueChanged(IDReadDriveErrorEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadDriveErrorEvents_SinkHelper iDReadDriveErrorEvents_SinkHelper = new IDReadDriveErrorEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(iDReadDriveErrorEvents_SinkHelper, out pdwCookie);
				iDReadDriveErrorEvents_SinkHelper.m_dwCookie = pdwCookie;
				iDReadDriveErrorEvents_SinkHelper.m_ValueChangedDelegate = handler;
				m_aEventSinkHelpers.Add(iDReadDriveErrorEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first sink whose delegate equals the handler. For example, if the same
		/// handler was added twice, the list is [H, H]: the first remove sees count 2 and leaves
		/// one subscription and the connection. The second sees count 1 and releases everything.
		/// </summary>
		public void remove_ValueChanged(IDReadDriveErrorEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				while (true)
				{
					IDReadDriveErrorEvents_SinkHelper iDReadDriveErrorEvents_SinkHelper = (IDReadDriveErrorEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (iDReadDriveErrorEvents_SinkHelper.m_ValueChangedDelegate == null || !iDReadDriveErrorEvents_SinkHelper.m_ValueChangedDelegate.Equals(handler))
					{
						index++;
						if (index >= count)
						{
							break;
						}
						continue;
					}
					m_aEventSinkHelpers.RemoveAt(index);
					m_ConnectionPoint.Unadvise(iDReadDriveErrorEvents_SinkHelper.m_dwCookie);
					if (count <= 1)
					{
						if (Marshal.IsComObject(m_ConnectionPoint))
							Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
					break;
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Keeps only the container; the connection point is found lazily on the first add.
		/// </summary>
		public IDReadDriveErrorEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		event IDReadDriveErrorEvents_ValueChangedEventHandler IDReadDriveErrorEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		/// <summary>
		/// Unadvises every sink still in the list before releasing the connection point, so the
		/// source holds no references to these sinks afterwards.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadDriveErrorEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			Cleanup();
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Dispatch event interface with one ValueChanged callback at DispId 1; its provider below
	/// repeats the single-event pattern.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[ComImport]
	[Guid("D9005CFE-72A2-4C32-BFC9-543BD74EFFEE")]
	public interface IDDriveSafetyEvents
	{
		[DispId(1)]
		void ValueChanged(object a, object b);
	}
	public delegate void IDDriveSafetyEvents_ValueChangedEventHandler(object a, object b);

	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDDriveSafetyEvents_SinkHelper : IDDriveSafetyEvents
	{
		public IDDriveSafetyEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		public int m_dwCookie;

		public void ValueChanged(object a, object b)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(a, b);
			}
		}

		internal IDDriveSafetyEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
		}
	}

	internal sealed partial class IDDriveSafetyEvents_EventProvider : global::FXServer.IDDriveSafetyEvents_Event, System.IDisposable
	{
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Sinks for this provider's one event; the list and the connection point are created
		/// together in Init and cleared together.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Lazily called from add_ValueChanged when no connection point is held, including after
		/// the last remove released it.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				254,
				92,
				0,
				217,
				162,
				114,
				50,
				76,
				191,
				201,
				84,
				59,
				215,
				78,
				255,
				238
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Initializes on demand, then subscribes a dedicated sink and records its cookie so the
		/// handler can later be Unadvised individually.
		/// </summary>
		public void add_ValueChanged(IDDriveSafetyEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDDriveSafetyEvents_SinkHelper iDDriveSafetyEvents_SinkHelper = new IDDriveSafetyEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(iDDriveSafetyEvents_SinkHelper, out pdwCookie);
				iDDriveSafetyEvents_SinkHelper.m_dwCookie = pdwCookie;
				iDDriveSafetyEvents_SinkHelper.m_ValueChangedDelegate = handler;
				m_aEventSinkHelpers.Add(iDDriveSafetyEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Returns without change when the list is null, empty, or holds no sink with an equal
		/// delegate. Otherwise it removes that one sink, and releases the connection if the list
		/// held nothing else.
		/// </summary>
		public void remove_ValueChanged(IDDriveSafetyEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				while (true)
				{
					IDDriveSafetyEvents_SinkHelper iDDriveSafetyEvents_SinkHelper = (IDDriveSafetyEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (iDDriveSafetyEvents_SinkHelper.m_ValueChangedDelegate == null || !iDDriveSafetyEvents_SinkHelper.m_ValueChangedDelegate.Equals(handler))
					{
						index++;
						if (index >= count)
						{
							break;
						}
						continue;
					}
					m_aEventSinkHelpers.RemoveAt(index);
					m_ConnectionPoint.Unadvise(iDDriveSafetyEvents_SinkHelper.m_dwCookie);
					if (count <= 1)
					{
						if (Marshal.IsComObject(m_ConnectionPoint))
							Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
					break;
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// The container must implement IConnectionPointContainer, or the cast throws here rather
		/// than at the first add.
		/// </summary>
		public IDDriveSafetyEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		event IDDriveSafetyEvents_ValueChangedEventHandler IDDriveSafetyEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		/// <summary>
		/// Locks the same monitor as add and remove, so a concurrent subscription cannot slip in
		/// between the Unadvise loop and the release.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDDriveSafetyEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			Cleanup();
			GC.SuppressFinalize(this);
		}
	}


	/// <summary>
	/// Sink for a parameterless Updated callback: it only signals that something changed and
	/// carries no data, so handlers must read any new state themselves.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDMainCncDataEvents_SinkHelper : IDMainCncDataEvents
	{
		public IDMainCncDataEvents_UpdatedEventHandler m_UpdatedDelegate;

		public int m_dwCookie;

		/// <summary>
		/// No arguments to forward; the call goes through only when a delegate is set.
		/// </summary>
		public void Updated()
		{
			if (m_UpdatedDelegate != null)
			{
				m_UpdatedDelegate();
			}
		}

		internal IDMainCncDataEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_UpdatedDelegate = null;
		}
	}

	internal sealed partial class IDMainCncDataEvents_EventProvider : global::FXServer.IDMainCncDataEvents_Event, System.IDisposable
	{
		/// <summary>
		/// Cast from the constructor's argument; Init uses it to find the connection point.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		private System.Collections.ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Same lazy lookup as the other providers, keyed by the id in riid; a fresh sink list
		/// replaces any previous one.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				37,
				188,
				177,
				251,
				227,
				241,
				71,
				67,
				141,
				84,
				66,
				142,
				123,
				163,
				211,
				181
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Each Updated handler gets its own sink and Advise cookie, so removing one handler leaves
		/// the other subscriptions running.
		/// </summary>
		public void add_Updated(IDMainCncDataEvents_UpdatedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDMainCncDataEvents_SinkHelper iDMainCncDataEvents_SinkHelper = new IDMainCncDataEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(iDMainCncDataEvents_SinkHelper, out pdwCookie);
				iDMainCncDataEvents_SinkHelper.m_dwCookie = pdwCookie;
				iDMainCncDataEvents_SinkHelper.m_UpdatedDelegate = handler;
				m_aEventSinkHelpers.Add(iDMainCncDataEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Compares each sink's Updated delegate with the handler and stops at the first match.
		/// Because count is taken beforehand, the connection point is released only when that match
		/// was the list's only sink.
		/// </summary>
		public void remove_Updated(IDMainCncDataEvents_UpdatedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				while (true)
				{
					IDMainCncDataEvents_SinkHelper iDMainCncDataEvents_SinkHelper = (IDMainCncDataEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (iDMainCncDataEvents_SinkHelper.m_UpdatedDelegate == null || !iDMainCncDataEvents_SinkHelper.m_UpdatedDelegate.Equals(handler))
					{
						index++;
						if (index >= count)
						{
							break;
						}
						continue;
					}
					m_aEventSinkHelpers.RemoveAt(index);
					m_ConnectionPoint.Unadvise(iDMainCncDataEvents_SinkHelper.m_dwCookie);
					if (count <= 1)
					{
						if (Marshal.IsComObject(m_ConnectionPoint))
							Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
					break;
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		public IDMainCncDataEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		event IDMainCncDataEvents_UpdatedEventHandler IDMainCncDataEvents_Event.Updated
		{
			add { this.add_Updated(value); }
			remove { this.remove_Updated(value); }
		}

		/// <summary>
		/// The null-connection check lets Cleanup run after the last remove has already torn
		/// everything down, without touching the null list.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDMainCncDataEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			Cleanup();
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Dispatch event interface whose only callback is ValueChanged at DispId 1 with two untyped
	/// arguments.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComImport]
	[Guid("9367E526-C1D6-4F9F-BEE8-172D4839382B")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface IDReadEquivalentAddressEvents
	{
		[DispId(1)]
		void ValueChanged(object a, object b);
	}
	public delegate void IDReadEquivalentAddressEvents_ValueChangedEventHandler(object a, object b);

	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class IDReadEquivalentAddressEvents_SinkHelper : IDReadEquivalentAddressEvents
	{
		/// <summary>
		/// Null until add_ValueChanged assigns it, which happens after Advise, so early calls are
		/// ignored.
		/// </summary>
		public IDReadEquivalentAddressEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		public int m_dwCookie;

		public void ValueChanged(object a, object b)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(a, b);
			}
		}

		internal IDReadEquivalentAddressEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
		}
	}

	internal sealed partial class IDReadEquivalentAddressEvents_EventProvider : global::FXServer.IDReadEquivalentAddressEvents_Event, System.IDisposable
	{
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		private System.Collections.ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the connection point by the id in riid and starts an empty sink list, making
		/// the provider ready for Advise.
		/// </summary>
		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
			Guid riid = new Guid(new byte[16]
			{
				38,
				229,
				103,
				147,
				214,
				193,
				159,
				79,
				190,
				232,
				23,
				45,
				72,
				57,
				56,
				43
			});
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Lazily initializes, then subscribes one new sink for this handler under the provider
		/// lock.
		/// </summary>
		public void add_ValueChanged(IDReadEquivalentAddressEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				IDReadEquivalentAddressEvents_SinkHelper iDReadEquivalentAddressEvents_SinkHelper = new IDReadEquivalentAddressEvents_SinkHelper();
				int pdwCookie = 0;
				m_ConnectionPoint.Advise(iDReadEquivalentAddressEvents_SinkHelper, out pdwCookie);
				iDReadEquivalentAddressEvents_SinkHelper.m_dwCookie = pdwCookie;
				iDReadEquivalentAddressEvents_SinkHelper.m_ValueChangedDelegate = handler;
				m_aEventSinkHelpers.Add(iDReadEquivalentAddressEvents_SinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes at most one subscription per call, namely the first sink with an equal delegate.
		/// Once the list held only that sink, the connection point and list are released and
		/// nulled.
		/// </summary>
		public void remove_ValueChanged(IDReadEquivalentAddressEvents_ValueChangedEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				while (true)
				{
					IDReadEquivalentAddressEvents_SinkHelper iDReadEquivalentAddressEvents_SinkHelper = (IDReadEquivalentAddressEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (iDReadEquivalentAddressEvents_SinkHelper.m_ValueChangedDelegate == null || !iDReadEquivalentAddressEvents_SinkHelper.m_ValueChangedDelegate.Equals(handler))
					{
						index++;
						if (index >= count)
						{
							break;
						}
						continue;
					}
					m_aEventSinkHelpers.RemoveAt(index);
					m_ConnectionPoint.Unadvise(iDReadEquivalentAddressEvents_SinkHelper.m_dwCookie);
					if (count <= 1)
					{
						if (Marshal.IsComObject(m_ConnectionPoint))
							Marshal.ReleaseComObject(m_ConnectionPoint);
						m_ConnectionPoint = null;
						m_aEventSinkHelpers = null;
					}
					break;
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Stores the container; nothing is subscribed until the first handler is added.
		/// </summary>
		public IDReadEquivalentAddressEvents_EventProvider(object container)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
		}

		event IDReadEquivalentAddressEvents_ValueChangedEventHandler IDReadEquivalentAddressEvents_Event.ValueChanged
		{
			add { this.add_ValueChanged(value); }
			remove { this.remove_ValueChanged(value); }
		}

		/// <summary>
		/// Ends all remaining subscriptions in list order, then releases the connection point
		/// wrapper and clears the state for a possible later Init.
		/// </summary>
		private void Cleanup()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
					return;
				foreach (IDReadEquivalentAddressEvents_SinkHelper helper in this.m_aEventSinkHelpers)
					this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
				if (Marshal.IsComObject(this.m_ConnectionPoint))
					Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}

		public void Dispose()
		{
			Cleanup();
			GC.SuppressFinalize(this);
		}
	}

	/// <summary>
	/// Both arguments are untyped objects taken from the dispatch call's VARIANTs; their parameter
	/// names are the only hint at their content.
	/// </summary>
	public delegate void IDDriveParameterEvents_ValueChangedEventHandler(object vtArrayIndex, object vtArrayValues);

	/// <summary>
	/// Ten positional arguments, forwarded by the sink in this same order, so the delegate's
	/// parameter order must match the callback's.
	/// </summary>
	public delegate void IDDriveParameterEvents_DriveParameterTableChangedEventHandler(int lHandle, short drive, object parameter, object value, object Destription, object Unit, object minValue, object maxValue, object Flag, object Resolution);

	public delegate void IDDriveParameterEvents_ChangedParameterValueEventHandler(int lHandle, int parameter, object value, object minValue, object maxValue);

	/// <summary>
	/// One sink class covers eleven callbacks, each with its own delegate slot. Each callback
	/// forwards to its slot when set and otherwise does nothing, so a sink with only one slot
	/// filled ignores the other ten callbacks.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class IDDriveParameterEvents_SinkHelper : IDDriveParameterEvents
	{
		public IDDriveParameterEvents_ValueChangedEventHandler m_ValueChangedDelegate;

		public IDDriveParameterEvents_ParameterWrittenEventHandler m_ParameterWrittenDelegate;

		public IDDriveParameterEvents_ParameterToMemWrittenEventHandler m_ParameterToMemWrittenDelegate;

		public IDDriveParameterEvents_ChangeStateWrittenEventHandler m_ChangeStateWrittenDelegate;

		public IDDriveParameterEvents_DriveParameterTableChangedEventHandler m_DriveParameterTableChangedDelegate;

		public IDDriveParameterEvents_DriveParameterTableMatchEventHandler m_DriveParameterTableMatchDelegate;

		public IDDriveParameterEvents_DriveParameterTableCompletedEventHandler m_DriveParameterTableCompletedDelegate;

		public IDDriveParameterEvents_ParameterWritten2EventHandler m_ParameterWritten2Delegate;

		public IDDriveParameterEvents_ChangedParameterStoredEventHandler m_ChangedParameterStoredDelegate;

		public IDDriveParameterEvents_ChangedParameterValueEventHandler m_ChangedParameterValueDelegate;

		public IDDriveParameterEvents_ParameterPercentCompletedEventHandler m_ParameterPercentCompletedDelegate;

		/// <summary>
		/// Cookie from Advise for this sink, shared by all eleven callbacks since they arrive over
		/// one subscription.
		/// </summary>
		public int m_dwCookie;

		public void ValueChanged(object vtArrayIndex, object vtArrayValues)
		{
			if (m_ValueChangedDelegate != null)
			{
				m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
			}
		}

		public void ParameterWritten(short errorCode)
		{
			if (m_ParameterWrittenDelegate != null)
			{
				m_ParameterWrittenDelegate(errorCode);
			}
		}

		public void ParameterToMemWritten(short errorCode)
		{
			if (m_ParameterToMemWrittenDelegate != null)
			{
				m_ParameterToMemWrittenDelegate(errorCode);
			}
		}

		public void ChangeStateWritten(short errorstatus)
		{
			if (m_ChangeStateWrittenDelegate != null)
			{
				m_ChangeStateWrittenDelegate(errorstatus);
			}
		}

		/// <summary>
		/// Passes all ten arguments straight through in the received order; none are inspected or
		/// converted here.
		/// </summary>
		public void DriveParameterTableChanged(int lHandle, short drive, object parameter, object value, object Destription, object Unit, object minValue, object maxValue, object Flag, object Resolution)
		{
			if (m_DriveParameterTableChangedDelegate != null)
			{
				m_DriveParameterTableChangedDelegate(lHandle, drive, parameter, value, Destription, Unit, minValue, maxValue, Flag, Resolution);
			}
		}

		public void DriveParameterTableMatch(int lHandle, int state)
		{
			if (m_DriveParameterTableMatchDelegate != null)
			{
				m_DriveParameterTableMatchDelegate(lHandle, state);
			}
		}

		public void DriveParameterTableCompleted(int lHandle, int errorCode)
		{
			if (m_DriveParameterTableCompletedDelegate != null)
			{
				m_DriveParameterTableCompletedDelegate(lHandle, errorCode);
			}
		}

		public void ParameterWritten2(int lHandle, int errorCode)
		{
			if (m_ParameterWritten2Delegate != null)
			{
				m_ParameterWritten2Delegate(lHandle, errorCode);
			}
		}

		public void ChangedParameterStored(int lHandle, int errorCode)
		{
			if (m_ChangedParameterStoredDelegate != null)
			{
				m_ChangedParameterStoredDelegate(lHandle, errorCode);
			}
		}

		/// <summary>
		/// Forwards the integer handle and parameter unchanged, and the three object arguments
		/// exactly as marshaled.
		/// </summary>
		public void ChangedParameterValue(int lHandle, int parameter, object value, object minValue, object maxValue)
		{
			if (m_ChangedParameterValueDelegate != null)
			{
				m_ChangedParameterValueDelegate(lHandle, parameter, value, minValue, maxValue);
			}
		}

		public void ParameterPercentCompleted(int lHandle, int percent)
		{
			if (m_ParameterPercentCompletedDelegate != null)
			{
				m_ParameterPercentCompletedDelegate(lHandle, percent);
			}
		}

		/// <summary>
		/// Starts with the cookie at zero and all eleven delegate slots empty, so no callback does
		/// anything until a slot is assigned.
		/// </summary>
		internal IDDriveParameterEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_ValueChangedDelegate = null;
			m_ParameterWrittenDelegate = null;
			m_ParameterToMemWrittenDelegate = null;
			m_ChangeStateWrittenDelegate = null;
			m_DriveParameterTableChangedDelegate = null;
			m_DriveParameterTableMatchDelegate = null;
			m_DriveParameterTableCompletedDelegate = null;
			m_ParameterWritten2Delegate = null;
			m_ChangedParameterStoredDelegate = null;
			m_ChangedParameterValueDelegate = null;
			m_ParameterPercentCompletedDelegate = null;
		}
	}
}
