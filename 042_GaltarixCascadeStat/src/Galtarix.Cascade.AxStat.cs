/*
 * Wraps a COM error matrix control so Windows Forms can host it. AxHost creates the control from
 * the class id given to the base constructor, and AttachInterfaces stores the control's
 * ICscErrorMatrix interface in ocx. Every property and method then checks ocx, throws
 * InvalidActiveXStateException while it is null, and otherwise forwards the call unchanged.
 * CreateSink registers an AxCscErrorMatrixEventMulticaster as the control's _ICscErrorMatrixEvents
 * sink. The control calls that sink, which packs the arguments into the small event classes below
 * and calls the wrapper's Raise methods to fire its public events, and DetachSink disconnects the
 * sink through the stored cookie.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Galtarix.Cascade.Project;
namespace Galtarix.Cascade.Stat
{
	/// <summary>
	/// ToolboxItem and DesignTimeVisible let the Forms designer list and show the wrapper, and
	/// DefaultEvent makes BoxClicked the event a designer double-click wires up. The Clsid
	/// attribute carries the same class id that the constructor passes to AxHost.
	/// </summary>
	[ToolboxItem(true)]
	[DesignTimeVisible(true)]
	[DefaultEvent("BoxClicked")]
	[AxHost.ClsidAttribute("{8223abc0-ebdb-4ae7-8f6f-f993c3c3b5f3}")]
	public class AxCscErrorMatrix : AxHost 
	{
		/// <summary>
		/// Set only by AttachInterfaces. It stays null until the control exists, or if fetching or
		/// casting the interface threw, and every forwarding member checks it first.
		/// </summary>
		private ICscErrorMatrix ocx = null;
		/// <summary>
		/// Holds the sink created in CreateSink, whose methods turn the control's notifications
		/// into this wrapper's events.
		/// </summary>
		private AxCscErrorMatrixEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Connection made in CreateSink and used by DetachSink to disconnect. It stays null if
		/// making the connection threw.
		/// </summary>
		private ConnectionPointCookie cookie = null;

		/// <summary>
		/// Passes the class id as a string, and AxHost uses it to create the COM control. Nothing
		/// can be forwarded until that creation and AttachInterfaces have run.
		/// </summary>
		public AxCscErrorMatrix():base("8223abc0-ebdb-4ae7-8f6f-f993c3c3b5f3")
		{}
	
		/// <summary>
		/// Every property follows one pattern. Hidden keeps the designer from writing the value
		/// into generated code; each accessor checks ocx, throws InvalidActiveXStateException
		/// naming the property and the access kind, and forwards unchanged. No value is checked or
		/// cached here, so ranges and defaults are whatever the control enforces.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(3)]
		public virtual double HeightZoomFactor {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("HeightZoomFactor", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.HeightZoomFactor;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("HeightZoomFactor", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.HeightZoomFactor = value;
			}
		}
	
		[DispId(4)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual double RelativeThreshold {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("RelativeThreshold", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.RelativeThreshold;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("RelativeThreshold", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.RelativeThreshold = value;
			}
		}
	
		/// <summary>
		/// The row is forwarded as is with no bounds check here, so a row outside the matrix
		/// reaches the control unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(5)]
		public virtual int SelectionRow {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SelectionRow", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.SelectionRow;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SelectionRow", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.SelectionRow = value;
			}
		}
	
		/// <summary>
		/// Forwarded like RelativeThreshold. The wrapper keeps no relation between the two
		/// thresholds, and any checking of their values happens in the control.
		/// </summary>
		[DispId(8)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual double AbsoluteThreshold {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AbsoluteThreshold", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.AbsoluteThreshold;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AbsoluteThreshold", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.AbsoluteThreshold = value;
			}
		}
	
		/// <summary>
		/// AmbientR, AmbientG, AmbientB and AmbientA are separate float properties, each its own
		/// call to the control. Setting all four takes four calls, and each one throws on its own
		/// if ocx is null.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(10)]
		public virtual float AmbientR {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientR", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.AmbientR;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientR", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.AmbientR = value;
			}
		}
	
		[DispId(11)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual float AmbientG {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientG", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.AmbientG;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientG", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.AmbientG = value;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(12)]
		public virtual float AmbientB {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientB", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.AmbientB;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientB", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.AmbientB = value;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(13)]
		public virtual float AmbientA {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientA", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.AmbientA;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("AmbientA", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.AmbientA = value;
			}
		}
	
		/// <summary>
		/// The Diffuse properties repeat the Ambient shape with their own four float components,
		/// each forwarded separately.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(14)]
		public virtual float DiffuseR {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseR", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DiffuseR;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseR", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.DiffuseR = value;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(15)]
		public virtual float DiffuseG {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseG", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DiffuseG;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseG", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.DiffuseG = value;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(16)]
		public virtual float DiffuseB {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseB", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DiffuseB;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseB", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.DiffuseB = value;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(17)]
		public virtual float DiffuseA {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseA", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DiffuseA;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DiffuseA", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.DiffuseA = value;
			}
		}
	
		/// <summary>
		/// The Specular properties follow the same four-component shape as Ambient and Diffuse.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(18)]
		public virtual float SpecularR {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularR", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.SpecularR;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularR", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.SpecularR = value;
			}
		}
	
		[DispId(19)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual float SpecularG {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularG", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.SpecularG;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularG", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.SpecularG = value;
			}
		}
	
		[DispId(20)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual float SpecularB {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularB", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.SpecularB;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularB", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.SpecularB = value;
			}
		}
	
		[DispId(21)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual float SpecularA {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularA", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.SpecularA;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("SpecularA", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.SpecularA = value;
			}
		}
	
		/// <summary>
		/// A settable flag that is read back from the control on every get, never stored in the
		/// wrapper.
		/// </summary>
		[DispId(22)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool DisplayStatisticValues {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DisplayStatisticValues", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DisplayStatisticValues;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DisplayStatisticValues", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.DisplayStatisticValues = value;
			}
		}
	
		/// <summary>
		/// Read-only, like Recall, BetaValue, DocumentCount, CorrectDocuments, IncorrectDocuments,
		/// UnclassifiedDocuments and ExceptionDocuments. Each has a getter only and is fetched from
		/// the control on every access.
		/// </summary>
		[DispId(23)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual double Precision {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("Precision", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.Precision;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(24)]
		public virtual double Recall {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("Recall", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.Recall;
			}
		}
	
		[DispId(25)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual double BetaValue {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("BetaValue", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.BetaValue;
			}
		}
	
		[DispId(26)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int DocumentCount {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DocumentCount", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DocumentCount;
			}
		}
	
		[DispId(27)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int CorrectDocuments {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("CorrectDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.CorrectDocuments;
			}
		}
	
		[DispId(28)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int IncorrectDocuments {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("IncorrectDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.IncorrectDocuments;
			}
		}
	
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(29)]
		public virtual int UnclassifiedDocuments {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("UnclassifiedDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.UnclassifiedDocuments;
			}
		}
	
		/// <summary>
		/// A settable flag. The wrapper only forwards it and starts no recalculation or redraw of
		/// its own.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(30)]
		public virtual bool UseHierarchicalClassification {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("UseHierarchicalClassification", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.UseHierarchicalClassification;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("UseHierarchicalClassification", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.UseHierarchicalClassification = value;
			}
		}
	
		[DispId(31)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual bool DisplayUnclassifiedDocs {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DisplayUnclassifiedDocs", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.DisplayUnclassifiedDocs;
			}
			set {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("DisplayUnclassifiedDocs", AxHost.ActiveXInvokeKind.PropertySet);
				}
				this.ocx.DisplayUnclassifiedDocs = value;
			}
		}
	
		[DispId(33)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int ExceptionDocuments {
			get {
				if (this.ocx == null ) 
				{
					throw new AxHost.InvalidActiveXStateException("ExceptionDocuments", AxHost.ActiveXInvokeKind.PropertyGet);
				}
				return this.ocx.ExceptionDocuments;
			}
		}

	/// <summary>
	/// When raised through the multicaster, sender is this wrapper and the argument object carries
	/// the four ints the control sent.
	/// </summary>
	public event _ICscErrorMatrixEvents_BoxClickedEventHandler BoxClicked;

	public event _ICscErrorMatrixEvents_BoxDblClickedEventHandler BoxDblClicked;

	public event _ICscErrorMatrixEvents_MouseOverBoxEventHandler MouseOverBox;

	/// <summary>
	/// Unlike the other three events, this one carries plain EventArgs because the control's
	/// notification has no arguments.
	/// </summary>
	public event EventHandler MouseOutOfBox;
	
		
		/// <summary>
		/// Forwards the project and root node to the control without checking either for null.
		/// </summary>
		public virtual void Display(ICscProject pProject, ICscDocNode pRootNode)
		{
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("Display", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.Display(pProject, pRootNode);
		}
	
		public virtual void Clear()
		{
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("Clear", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.Clear();
		}
	
		/// <summary>
		/// rVal starts at 0 but is always replaced by the control's answer, because the null case
		/// throws first. Row and column pass through unchanged, so GetDocumentCount(2, 4) asks the
		/// control for exactly row 2, column 4.
		/// </summary>
		public virtual int GetDocumentCount(int row, int column)
		{
			int rVal = 0;
	
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("GetDocumentCount", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			rVal = this.ocx.GetDocumentCount(row, column);
			return rVal;
		}
	
		/// <summary>
		/// The exception thrown when ocx is null uses this same method name as its text. classID
		/// goes to the control unchanged.
		/// </summary>
		public virtual int get_RefDocCount(int classID)
		{
			int rVal = 0;
	
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("get_RefDocCount", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			rVal = this.ocx.get_RefDocCount(classID);
			return rVal;
		}
	
		/// <summary>
		/// The array comes back from the control through the out parameter. If ocx is null the
		/// exception is thrown before ppDocNodes is assigned, so the caller receives no array.
		/// </summary>
		public virtual void FilterDocNodes(int defClassID, int clsClassId, out ICscDocNode[] ppDocNodes)
		{
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("FilterDocNodes", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.FilterDocNodes(defClassID, clsClassId, out ppDocNodes);
		}
	
		public virtual void RefreshDisplay()
		{
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("RefreshDisplay", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.RefreshDisplay();
		}
	
		/// <summary>
		/// Takes the same project and root node pair as Display. The wrapper imposes no order
		/// between Calculate and Display, so any sequencing rule lives in the control.
		/// </summary>
		public virtual void Calculate(ICscProject pProject, ICscDocNode pRootNode)
		{
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("Calculate", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.Calculate(pProject, pRootNode);
		}
	
		/// <summary>
		/// Only checks ocx and forwards. Nothing in the wrapper tracks mouse state.
		/// </summary>
		public virtual void ReleaseMouseStatus()
		{
			if (this.ocx == null ) 
			{
				throw new AxHost.InvalidActiveXStateException("ReleaseMouseStatus", AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			this.ocx.ReleaseMouseStatus();
		}
		
		/// <summary>
		/// AxHost calls this to connect events. It uses ocx, so it depends on AttachInterfaces
		/// having set it. If building the multicaster or the connection throws, the exception is
		/// caught, cookie stays unset and no event reaches this wrapper.
		/// </summary>
		protected override void CreateSink()
		{
			try 
			{
				this.eventMulticaster = new AxCscErrorMatrixEventMulticaster(this);
				this.cookie = new ConnectionPointCookie(this.ocx, eventMulticaster, typeof(_ICscErrorMatrixEvents));
			}
			catch(Exception)
			{
			}
		}
	
		/// <summary>
		/// Disconnects the sink registered by CreateSink. If cookie was never created, the call
		/// fails on the null reference and the catch absorbs it, so detaching without an attached
		/// sink has no visible effect.
		/// </summary>
		protected override void DetachSink()
		{
			try 
			{
				this.cookie.Disconnect();
			}
			catch(Exception)
			{
			}
		}
	
		/// <summary>
		/// AxHost calls this once the COM control exists, and the cast fetches its ICscErrorMatrix
		/// interface. If GetOcx or the cast throws, the exception is dropped and ocx stays null, so
		/// later member calls throw InvalidActiveXStateException instead.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try 
			{
				this.ocx = (ICscErrorMatrix)this.GetOcx();
			}
			catch(Exception)
			{
			}
		}
	
		/// <summary>
		/// Called by the multicaster. The null check skips raising when nobody has subscribed,
		/// since invoking a null delegate would throw.
		/// </summary>
		internal void RaiseOnBoxClicked(object sender, _ICscErrorMatrixEvents_BoxClickedEvent e)
		{
			if (BoxClicked != null) BoxClicked(sender, e);
		}
	
		internal void RaiseOnBoxDblClicked(object sender, _ICscErrorMatrixEvents_BoxDblClickedEvent e)
		{
			if (BoxDblClicked != null) BoxDblClicked(sender, e);
		}
	
		internal void RaiseOnMouseOverBox(object sender, _ICscErrorMatrixEvents_MouseOverBoxEvent e)
		{
			if (MouseOverBox != null) MouseOverBox(sender, e);
		}
	
		/// <summary>
		/// Same guard as the other Raise methods, with the sender and EventArgs passed through
		/// untouched.
		/// </summary>
		internal void RaiseOnMouseOutOfBox(object sender, EventArgs e)
		{
			if (MouseOutOfBox != null) MouseOutOfBox(sender, e);
		}
	}
	/// <summary>
	/// Argument object for BoxClicked. Its public fields hold the four ints exactly as the control
	/// passed them, in constructor order.
	/// </summary>
	public class _ICscErrorMatrixEvents_BoxClickedEvent {
		public int mouseButton;
		public int srcClassId;
		public int clsClassId;
		public int docCount;
		public _ICscErrorMatrixEvents_BoxClickedEvent(int mouseButton, int srcClassId, int clsClassId, int docCount) {
			this.mouseButton = mouseButton;
			this.srcClassId = srcClassId;
			this.clsClassId = clsClassId;
			this.docCount = docCount;
		}
	}
	
	/// <summary>
	/// Same layout as the BoxClicked arguments, used for BoxDblClicked.
	/// </summary>
	public class _ICscErrorMatrixEvents_BoxDblClickedEvent {
		public int mouseButton;
		public int srcClassId;
		public int clsClassId;
		public int docCount;
		public _ICscErrorMatrixEvents_BoxDblClickedEvent(int mouseButton, int srcClassId, int clsClassId, int docCount) {
			this.mouseButton = mouseButton;
			this.srcClassId = srcClassId;
			this.clsClassId = clsClassId;
			this.docCount = docCount;
		}
	}
	
	/// <summary>
	/// Same layout again, used for MouseOverBox.
	/// </summary>
	public class _ICscErrorMatrixEvents_MouseOverBoxEvent {
		public int mouseButton;
		public int srcClassId;
		public int clsClassId;
		public int docCount;
		public _ICscErrorMatrixEvents_MouseOverBoxEvent(int mouseButton, int srcClassId, int clsClassId, int docCount) {
			this.mouseButton = mouseButton;
			this.srcClassId = srcClassId;
			this.clsClassId = clsClassId;
			this.docCount = docCount;
		}
	}
	/// <summary>
	/// ClassInterfaceType.None means COM sees this object only through _ICscErrorMatrixEvents, the
	/// interface the connection in CreateSink is made for.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxCscErrorMatrixEventMulticaster : _ICscErrorMatrixEvents {
		
		/// <summary>
		/// The wrapper whose events are raised. It is also passed as sender, so handlers see the
		/// control, not this sink.
		/// </summary>
		private AxCscErrorMatrix parent;
	
		public AxCscErrorMatrixEventMulticaster(AxCscErrorMatrix parent) {
			this.parent = parent;
		}

		/// <summary>
		/// Wraps the arguments in a new event object and passes the wrapper as sender. For example,
		/// a call with 1, 3, 5, 12 reaches BoxClicked handlers with mouseButton 1, srcClassId 3,
		/// clsClassId 5 and docCount 12.
		/// </summary>
		public virtual void BoxClicked(int mouseButton, int srcClassId, int clsClassId, int docCount) {
			var e = new _ICscErrorMatrixEvents_BoxClickedEvent(mouseButton, srcClassId, clsClassId, docCount);
			parent.RaiseOnBoxClicked(parent, e);
		}
	
		/// <summary>
		/// Same conversion as BoxClicked, forwarded to RaiseOnBoxDblClicked.
		/// </summary>
		public virtual void BoxDblClicked(int mouseButton, int srcClassId, int clsClassId, int docCount) {
			var e = new _ICscErrorMatrixEvents_BoxDblClickedEvent(mouseButton, srcClassId, clsClassId, docCount);
			parent.RaiseOnBoxDblClicked(parent, e);
		}
	
		/// <summary>
		/// Same conversion again, forwarded to RaiseOnMouseOverBox.
		/// </summary>
		public virtual void MouseOverBox(int mouseButton, int srcClassId, int clsClassId, int docCount) {
			var e = new _ICscErrorMatrixEvents_MouseOverBoxEvent(mouseButton, srcClassId, clsClassId, docCount);
			parent.RaiseOnMouseOverBox(parent, e);
		}
	
		/// <summary>
		/// Creates a fresh EventArgs on each call and forwards it like the other notifications.
		/// </summary>
		public virtual void MouseOutOfBox() {
			var e = new EventArgs();
			parent.RaiseOnMouseOutOfBox(parent, e);
		}
	}
}
