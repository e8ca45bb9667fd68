/*
 * Wraps an ActiveX serial communications control for use on a Windows Forms surface, forwarding
 * property reads to the COM object and relaying its OnComm event to .NET handlers. AxHost drives
 * the lifecycle: AttachInterfaces stores the COM interface in the ocx field, CreateSink hooks a
 * multicaster object to the control's event source, and DetachSink unhooks it. Every accessor
 * depends on ocx having been set by AttachInterfaces and throws an ActiveX state exception
 * otherwise. Events flow from COM into AxSCommEventMulticaster.OnComm, then through RaiseOnOnComm
 * to the subscribers of AxSComm.OnComm.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Windows.Forms;
using SCommLib;

namespace AxSCommLib
{
	/// <summary>
	/// OnComm is marked as the default event, so double-clicking the control in the designer
	/// targets it; the CLSID here must match the string passed to the base constructor.
	/// </summary>
	[DefaultEvent("OnComm")]
	[ClsidAttribute("{06f15699-be3f-4486-a676-ac25857131bd}")]
	[DesignTimeVisibleAttribute(true)]
	public class AxSComm : AxHost
	{
      /// <summary>
      /// COM interface of the hosted control, null until AttachInterfaces succeeds; each accessor
      /// checks it before use.
      /// </summary>
      private _SComm ocx = null;
      /// <summary>
      /// Sink object handed to COM; kept in a field so it stays referenced while the connection is
      /// live.
      /// </summary>
      private AxSCommEventMulticaster eventMulticaster = null;
      /// <summary>
      /// Handle for the event connection, needed by DetachSink to disconnect; stays null if
      /// CreateSink fails.
      /// </summary>
      private ConnectionPointCookie cookie;

		/// <summary>
		/// AxHost uses this CLSID to create the underlying COM control.
		/// </summary>
		public AxSComm() : base("06f15699-be3f-4486-a676-ac25857131bd")
		{
			// Registers ShowAboutBox so the host's About action reaches the control's own about
			// box.
			SetAboutBoxDelegate(new AboutBoxDelegate(ShowAboutBox));
		}


		///<include file='AxSComm.OCXState.doc.xml' path='doc/OCXState/node[@name="Read"]/*' />
		[
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		DispId(1745027073)
		]
		public virtual System.Object Read
		{
			// Exposed as a property, so a missing control is reported as a PropertyGet failure,
			// unlike the get_ methods below which report MethodInvoke.
			get
			{
				// ocx is null before the control is created or if GetOcx failed, so a read then
				// throws instead of a NullReferenceException.
				if (ocx == null)
				{
                    throw new AxHost.InvalidActiveXStateException("Read", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return ocx.Read;
			}
		}

		///<include file='AxSComm.EventSourceInterfaces.OnComm.doc.xml' path='doc/EventSourceInterfaces/Event[@name="OnComm"]/*' />
		public event System.EventHandler OnComm;

		///<include file='AxSComm.MethodInterfaces.ShowAboutBox.doc.xml' path='doc/MethodInterfaces/Method[@name="ShowAboutBox()"]/*' />
		public virtual void ShowAboutBox()
		{
			// Same guard as the accessors: without a live control there is no about box to show.
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("ShowAboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.ShowAboutBox();
		}

		/// <summary>
		/// Each get_ method follows one pattern: throw InvalidActiveXStateException naming itself
		/// if ocx is null, otherwise return the COM property of the same name unchanged.
		/// </summary>
		public virtual bool get_PortOpen()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_PortOpen", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.PortOpen;
		}

		public virtual string get_Version()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_Version", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Version;
		}

		public virtual bool get_OverlappedIO()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_OverlappedIO", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.OverlappedIO;
		}

		public virtual Byte get_EOFChar()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_EOFChar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.EOFChar;
		}

		public virtual Byte get_EvtChar()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_EvtChar", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.EvtChar;
		}

		public virtual bool get_CDHolding()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CDHolding", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CDHolding;
		}

		public virtual bool get_CTSHolding()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CTSHolding", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CTSHolding;
		}

		public virtual bool get_DSRHolding()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_DSRHolding", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DSRHolding;
		}

		public virtual short get_CTSTimeout()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CTSTimeout", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CTSTimeout;
		}

		public virtual short get_DSRTimeout()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_DSRTimeout", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DSRTimeout;
		}

		public virtual short get_CDTimeout()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CDTimeout", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CDTimeout;
		}

		public virtual short get_CommPort()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CommPort", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommPort;
		}

		public virtual string get_CommName()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CommName", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommName;
		}

		/// <summary>
		/// A handler of OnComm receives empty EventArgs, so this getter is how it reads the event
		/// type from the control.
		/// </summary>
		public virtual EVENTTYPES get_CommEvent()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CommEvent", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommEvent;
		}

		public virtual int get_CommID()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_CommID", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CommID;
		}

		public virtual bool get_DTREnable()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_DTREnable", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.DTREnable;
		}

		public virtual bool get_EOFEnable()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_EOFEnable", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.EOFEnable;
		}

		public virtual bool get_EvtCharEnable()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_EvtCharEnable", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.EvtCharEnable;
		}

		public virtual FLOWTYPES get_Handshaking()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_Handshaking", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Handshaking;
		}

		/// <summary>
		/// Returns the COM value as a short, with no conversion or range check on this side.
		/// </summary>
		public virtual short get_InBufferCount()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_InBufferCount", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.InBufferCount;
		}

		public virtual short get_InBufferSize()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_InBufferSize", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.InBufferSize;
		}

		public virtual short get_InputLen()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_InputLen", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.InputLen;
		}

		public virtual INPUTMODES get_InputMode()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_InputMode", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.InputMode;
		}

		public virtual bool get_NullDiscard()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_NullDiscard", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.NullDiscard;
		}

		public virtual short get_OutBufferCount()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_OutBufferCount", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.OutBufferCount;
		}

		public virtual short get_OutBufferSize()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_OutBufferSize", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.OutBufferSize;
		}

		public virtual string get_ParityReplace()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_ParityReplace", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.ParityReplace;
		}

		public virtual short get_RThreshold()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_RThreshold", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.RThreshold;
		}

		public virtual bool get_RTSEnable()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_RTSEnable", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.RTSEnable;
		}

		public virtual string get_Settings()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_Settings", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Settings;
		}

		public virtual short get_SThreshold()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_SThreshold", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.SThreshold;
		}

		///<include file='AxSComm.MethodInterfaces.Input.doc.xml' path='doc/MethodInterfaces/Method[@name="Input()"]/*' />
		public virtual System.Object get_Input()
		{
			// Input and Output come back as plain objects; the caller casts them to whatever the
			// control returned.
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_Input", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Input;
		}

		///<include file='AxSComm.MethodInterfaces.Output.doc.xml' path='doc/MethodInterfaces/Method[@name="Output()"]/*' />
		public virtual System.Object get_Output()
		{
			if (ocx == null)
			{
				throw new AxHost.InvalidActiveXStateException("get_Output", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.Output;
		}

		///<include file='AxSComm.AxSCommEventMulticasterClass.doc.xml' path='doc/AxSCommEventMulticasterClass/node[@name="CreateSink"]/*' />
		protected override void CreateSink()
		{
			//Create a new instance of our event multicaster class.
			//The multicaster will route incoming events to us, and also fire the events to any
			//clients that are connected to us.
			try 
			{
				// The multicaster receives this wrapper so it can forward COM events back to it.
				eventMulticaster = new AxSCommEventMulticaster(this);
                // Connects the multicaster to the control's connection point for the __SComm event
                // interface; any exception is swallowed, so the control still loads but OnComm
                // would never be raised.
                cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(__SComm));
			}
			catch (Exception ) {
			}
		}

		///<include file='AxSComm.AxSCommEventMulticasterClass.doc.xml' path='doc/AxSCommEventMulticasterClass/node[@name="DetachSink"]/*' />
		protected override void DetachSink()
		{
			// If CreateSink failed, cookie is null and the resulting exception is caught here as
			// well.
			try
			{
			// Breaks the COM event connection so the control stops calling into the multicaster.
			cookie.Disconnect();
			}
			catch (Exception ) {
			}
		}

		///<include file='AxSComm.AxSCommEventMulticasterClass.doc.xml' path='doc/AxSCommEventMulticasterClass/node[@name="AttachInterfaces"]/*' />
		protected override void AttachInterfaces()
		{
			//This method is called even if there is no underlying object to attach to, so
			//don't assume it will be called only when there is a valid object to attach to.
			try 
			{
				// The cast fails if the object does not implement _SComm; the catch then leaves
				// ocx null and every accessor throws its state exception.
				ocx = (_SComm)GetOcx();
			}
			catch (Exception ) {
			}
		}

		/// <summary>
		/// Called only by the multicaster; the sender it passes is the AxSComm wrapper, not the raw
		/// COM object.
		/// </summary>
		internal void RaiseOnOnComm(object sender, EventArgs e)
		{
			// With no subscribers the event is dropped silently.
			if(OnComm!= null)
				OnComm(sender, e);
		}
	}

	/// <summary>
	/// ClassInterfaceType.None keeps COM from generating a class interface, so the control sees
	/// this object only through __SComm.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class AxSCommEventMulticaster : __SComm
	{
		/// <summary>
		/// Wrapper that owns this sink; set once in the constructor and used for every forwarded
		/// event.
		/// </summary>
		private AxSComm parent;

		///<include file='AxSComm.AxSCommEventMulticasterClass.doc.xml' path='doc/AxSCommEventMulticasterClass/node[@name="AxSCommEventMulticaster"]/*' />
		public AxSCommEventMulticaster(AxSComm parent)
		{
			// No null check here; a null parent would only fail when the first event arrives.
			this.parent = parent;
		}

		///<include file='AxSComm.EventSourceInterfaces.OnComm.doc.xml' path='doc/EventSourceInterfaces/Event[@name="OnComm"]/*' />
		public virtual void OnComm()
		{
			// The COM event carries no arguments, so a fresh empty EventArgs is created for each
			// call.
			EventArgs e = new EventArgs();
			// Passing parent as sender makes handlers see the form control they subscribed to.
			parent.RaiseOnOnComm(parent, e);
		}
	}
}
