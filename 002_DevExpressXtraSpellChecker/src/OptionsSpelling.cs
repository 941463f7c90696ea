/*
 * Declares two option holders. OptionsSpelling re-exposes the base class checks as overridable
 * members, and CheckAsYouTypeOptions stores the settings for checking while typing. Three of its
 * setters raise OptionChanged, which listeners use to reapply the settings. The ShouldSerialize
 * methods tell the designer which values differ from their defaults.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using DevExpress.Utils;
using DevExpress.Utils.Serializing;
using DevExpress.XtraSpellChecker.Strategies;
namespace DevExpress.XtraSpellChecker {
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class OptionsSpelling : OptionsSpellingBase {
		/// <summary>
		/// Each method only forwards to the base implementation so a subclass can override it.
		/// </summary>
		protected internal virtual bool IsCheckFromCursorPos() { return base.IsCheckFromCursorPos(); } 
		protected internal virtual bool IsCheckSelectedTextFirst() { return base.IsCheckSelectedTextFirst(); }
		protected internal virtual bool IsIgnoreUpperCaseWords() { return base.IsIgnoreUpperCaseWords(); }
		protected internal virtual bool IsIgnoreRepeatedWords() { return base.IsIgnoreRepeatedWords(); }
		protected internal virtual bool IsIgnoreMixedCaseWords() { return base.IsIgnoreMixedCaseWords(); }
		protected internal virtual bool IsIgnoreWordsWithNumbers() { return base.IsIgnoreWordsWithNumbers(); }
		protected internal virtual bool IsIgnoreUrls() { return base.IsIgnoreUrls(); }
		protected internal virtual bool IsIgnoreEmails() { return base.IsIgnoreEmails(); }
	}
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class CheckAsYouTypeOptions {
		/// <summary>
		/// Field initializers match the defaults tested below: 5 suggestions, a red wavy underline,
		/// the form shown and parent-container checking off.
		/// </summary>
		private int suggestionCount = 5;
		private Color color = Color.Red;
		private UnderlineStyle underlineStyle = UnderlineStyle.WavyLine;
		private bool showSpellCheckForm = true;
		private bool checkControlsInParentContainer = false;
		[XtraSerializableProperty, Description("Gets or sets the number of suggested words displayed in the context menu."), DefaultValue(5)]
		public int SuggestionCount {
			get { return suggestionCount; }
			// Unlike Color, UnderlineStyle and CheckControlsInParentContainer, this setter raises
			// no OptionChanged, so listeners are not told of the new count.
			set { if (suggestionCount != value) suggestionCount = value; }
		}
		protected internal bool ShouldSerializeSuggestionsCount() { return SuggestionCount != 5; }
		[XtraSerializableProperty, Description("Gets or sets whether the spelling form can be invoked in a SpellCheckMode.AsYouType mode."), DefaultValue(true)]
		public bool ShowSpellCheckForm {
			get { return showSpellCheckForm; }
			// Like SuggestionCount, this setter raises no OptionChanged.
			set { if (showSpellCheckForm != value) showSpellCheckForm = value; }
		}
		protected internal bool ShouldSerializeShowSpellCheckForm() { return ShowSpellCheckForm != true; } 
		[XtraSerializableProperty, Description("Gets or sets the color used to underline the misspelled word.")]
		public Color Color { get { return color; } set {
			// Only a real change raises OptionChanged, so assigning the current color again does
			// not trigger listeners.
			if(color!= value) {
				color = value;
				OnOptionChanged();
			} 
		} }
		protected internal bool ShouldSerializeColor() { return Color != Color.Red; }
		[XtraSerializableProperty, Description("Gets or sets the underline style for misspelled words."), DefaultValue(UnderlineStyle.WavyLine)]
		public UnderlineStyle UnderlineStyle { get { return underlineStyle; } set {
			if(underlineStyle != value)  {
				underlineStyle = value;
				OnOptionChanged();
			}
		} }
		protected internal bool ShouldSerializeErrorStyle() { return UnderlineStyle != UnderlineStyle.WavyLine; }
		[XtraSerializableProperty, Description("Gets or sets whether the spell checker is activated on a user entering the control in the parent container."),
		DefaultValue(false)]
		public bool CheckControlsInParentContainer {
			get { return checkControlsInParentContainer; }
			set {
				if(checkControlsInParentContainer != value) {
					checkControlsInParentContainer = value;
					OnOptionChanged();
				}
			}
		}
		/// <summary>
		/// Returns true only when the value is true, the non-default case.
		/// </summary>
		protected internal bool ShouldSerializeCheckControlsInParentContainer() { return CheckControlsInParentContainer; }
		#region OptionsChanged 
		/// <summary>
		/// Backing delegate for OptionChanged; the explicit add and remove accessors only combine
		/// handlers into it.
		/// </summary>
		EventHandler fOptionChanged;
		[Browsable(false)]
		public event EventHandler OptionChanged {
			add { fOptionChanged += value; }
			remove { fOptionChanged -= value; }
		}
		protected virtual void RaiseOptionsChangedHandler(EventArgs e) { 
			// The null test skips raising when no handler is attached.
			if(fOptionChanged != null) fOptionChanged(this, e);
		}
		protected virtual void OnOptionChanged() {
			RaiseOptionsChangedHandler(EventArgs.Empty);
		}
		#endregion
	}
}
