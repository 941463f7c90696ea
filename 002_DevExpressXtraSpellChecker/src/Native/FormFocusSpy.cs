/*
 * Keeps a spell checker hooked to the checkable controls of a form. A walk of the control tree
 * records each control the checker accepts, attaches its Enter handler when
 * CheckControlsInParentContainer is set, and resets the checker's text-edit subscription. Setting
 * Form starts that walk and listens for controls added or removed. Any OptionChanged from
 * CheckAsYouTypeOptions repeats the walk. The controls list records what was hooked, so
 * UnsubscribeFromEvents and Dispose can undo it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
namespace DevExpress.XtraSpellChecker.Native {
	public class FormFocusSpy : IDisposable {
		private Control form = null;
		private List<Control> controls = new List<Control>();
		private SpellChecker spellChecker = null;
		public FormFocusSpy(Control form, SpellChecker spellChecker) { 
			this.spellChecker = spellChecker;
			// Subscribed before Form is set, so later option changes re-walk the form.
			this.SpellChecker.CheckAsYouTypeOptions.OptionChanged += new EventHandler(OnOptionChanged);
			Form = form;
		}
		void OnOptionChanged(object sender, EventArgs e) {
			if(IsFormValid())
			   ProcessFormControls(Form);
		}
		public Control Form {
			get { return form; }
			set {
				// A new form first loses the handlers added on the old one; a null or disposed
				// form is stored but not hooked.
				if(form != value) {
					UnsubscribeFromFormEvents();
					form = value;
					if(IsFormValid()) {
						SubscribeToFormEvents();
						ProcessFormControls(Form);
					}
				}
			}
		}
		public SpellChecker SpellChecker { get { return spellChecker; } }
		protected virtual bool CanCheckControl(Control control) { return spellChecker.CanCheckControlQuiet(control); }
		protected virtual void ProcessFormControlsCore(Control container) { 
			if(container != null) {
				if(CanCheckControl(container)) {
					controls.Add(container);
					if(this.SpellChecker.CheckAsYouTypeOptions.CheckControlsInParentContainer)
						container.Enter += new EventHandler(OnControlGotFocus);
					// Unsubscribing first keeps the handler from being attached twice when a
					// control is walked again.
					if(this.SpellChecker.GetShowSpellCheckMenu(container)) {
						this.SpellChecker.UnsubscribeFromTextEditEvent(container);
						this.SpellChecker.SubscribeToTextEditEvent(container);
					}
					else
						this.SpellChecker.UnsubscribeFromTextEditEvent(container);
				}
				// Recursion continues below checkable controls too, so nested checkable ones are
				// hooked as well.
				if(container.Controls.Count > 0) 
					for(int i=0; i<container.Controls.Count; ++i) ProcessFormControlsCore(container.Controls[i]);
			}
		}
		public virtual void ProcessFormControls(Control container) { 	   
			// Removes hooks on the container's descendants first, so a repeated walk does not
			// stack handlers.
			UnsubscribeFromEvents(container);
			ProcessFormControlsCore(container);
		}
		void OnControlGotFocus(object sender, EventArgs e) { 
			// Checks on focus only in AsYouType mode, and only when the control is not already the
			// checker's edit control.
			if(SpellChecker.SpellCheckMode == SpellCheckMode.AsYouType && SpellChecker.EditControl != sender)
				this.SpellChecker.CheckControlWhenGotFocus((Control)sender);
		}
		bool IsFormValid() { return Form != null && !Form.IsDisposed; }
		protected virtual void SubscribeToFormEvents() { 
			if(IsFormValid()) {
				// These events report only the form's direct children; deeper controls are handled
				// by the walks.
				Form.ControlAdded += new ControlEventHandler(OnControlAdded);
				Form.ControlRemoved += new ControlEventHandler(OnControlRemoved);
			}
		}
		protected virtual void UnsubscribeFromFormEvents() { 
			if(IsFormValid()) {
				Form.ControlAdded -= new ControlEventHandler(OnControlAdded);
				Form.ControlRemoved -= new ControlEventHandler(OnControlRemoved);
			}
		}
		protected virtual void OnControlRemoved(object sender, ControlEventArgs e) { 
			e.Control.Enter -= new EventHandler(OnControlGotFocus);
			this.SpellChecker.UnsubscribeFromTextEditEvent(e.Control);
			controls.Remove(e.Control);
		}
		protected virtual void OnControlAdded(object sender, ControlEventArgs e) {
			if(CanCheckControl(e.Control)) {
				controls.Add(e.Control);
				if(this.SpellChecker.CheckAsYouTypeOptions.CheckControlsInParentContainer)
					e.Control.Enter += new EventHandler(OnControlGotFocus);
				this.SpellChecker.UnsubscribeFromTextEditEvent(e.Control);
				if(this.SpellChecker.GetShowSpellCheckMenu(e.Control))
					this.SpellChecker.SubscribeToTextEditEvent(e.Control);
			}
			else if(e.Control.Controls.Count > 0)
				ProcessFormControls(e.Control);
		}
		protected virtual void UnsubscribeFromEvents() {
			for(int i=0; i<controls.Count; ++i) {
				if(!controls[i].IsDisposed) {
					controls[i].Enter -= new EventHandler(OnControlGotFocus);
					this.SpellChecker.UnsubscribeFromTextEditEvent(controls[i]);
				}
			}
			controls.Clear();
			UnsubscribeFromFormEvents();
		}
		protected virtual void UnsubscribeFromEvents(Control container) { 
			for(int i=0; i< container.Controls.Count; ++i) {
				if(!container.Controls[i].IsDisposed) {	
					container.Controls[i].Enter -= new EventHandler(OnControlGotFocus);
					this.SpellChecker.UnsubscribeFromTextEditEvent(container.Controls[i]);
				}	
				controls.Remove(container.Controls[i]);
				UnsubscribeFromEvents(container.Controls[i]);
			}
		}
		public void Dispose() { 
			UnsubscribeFromEvents();
			this.SpellChecker.CheckAsYouTypeOptions.OptionChanged -= new EventHandler(OnOptionChanged);
			form = null;
			spellChecker = null;
		}
	}
}
