/*
 * Defines a three-step check for a spell checker, with one subclass whose steps are all empty.
 */
using System;
namespace DevExpress.XtraSpellChecker.Native {
	public abstract class SpellCheckerHandlerBase : IDisposable {
		private SpellChecker spellChecker = null;
		public SpellCheckerHandlerBase(SpellChecker spellChecker) { 
			this.spellChecker = spellChecker;
		}
		public SpellChecker SpellChecker { get { return spellChecker; } }
		public virtual void Check() { 
			DoBeforeCheck();
			try {
				DoCheckCore();
			}
			finally {
				DoAfterCheck();
			}
		}
		protected abstract void DoBeforeCheck();
		protected abstract void DoCheckCore();
		protected abstract void DoAfterCheck();
		public void Dispose() {
			// Only drops the checker reference.
			spellChecker = null;
		}
	}
	public class SpellCheckerOnDemandHandler : SpellCheckerHandlerBase { 
		public SpellCheckerOnDemandHandler(SpellChecker spellChecker)
			: base(spellChecker) {
		}
		protected override void DoBeforeCheck() {
		}
		protected override void DoCheckCore() {
		}
		protected override void DoAfterCheck() {
		}
	}
}
