/*
 * Runs spell checking on a low-priority background thread that does one pass per DoWork signal.
 * ThreadHelperBase owns the thread and two events. DoWork starts the thread if needed and sets the
 * start event, the loop runs DoBackgroundWorkCore and then raises the callback, and Dispose sets
 * the exit event and joins the thread. AsyncChecker builds its search strategy on the worker
 * thread. It checks the Text it was given using the manager's change-all list, collects reported
 * errors in ErrorList, and caches not-in-dictionary errors by word for GetErrorByWord.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Threading;
namespace DevExpress.XtraSpellChecker.Native {
    #region ThreadHelperBase
    public abstract class ThreadHelperBase : IDisposable {
        #region Fields
        /// <summary>
        /// Auto-reset, so several DoWork calls made before the worker wakes collapse into a single
        /// pass.
        /// </summary>
        private AutoResetEvent startEvent = null;
        /// <summary>
        /// Manual-reset, so once Dispose sets it, every later wait sees it and the loop exits.
        /// </summary>
        private ManualResetEvent exitEvent = null;
        private Thread workingThread = null;
        /// <summary>
        /// True from the start of a pass until OnCallBack. TerminateWork and the loop's exception
        /// handler both read it.
        /// </summary>
        private bool isWorking = false;
        private GetThreadResultCallBack callBack;
        private bool isDisposing = false;
        #endregion
        public ThreadHelperBase(GetThreadResultCallBack callBack, bool startImmediately) {
            this.callBack = callBack;
            startEvent = new AutoResetEvent(false);
            exitEvent = new ManualResetEvent(false);
            workingThread = new Thread(new ThreadStart(DoBackgroundWork));
            workingThread.Priority = ThreadPriority.Lowest;
            // A background thread does not keep the process alive.
            workingThread.IsBackground = true;
            if(startImmediately) workingThread.Start();
        }
        #region Properties
        protected Thread WorkingThread { get { return workingThread; } }
        public virtual bool IsWorking { get { return isWorking; } }
        public ManualResetEvent ExitEvent { get { return exitEvent; } }
        #endregion
        #region Methods
        /// <summary>
        /// Blocks until either event is set. WaitAny returns the lowest signaled index, so with
        /// both set it returns 0. The zero-timeout check on exitEvent still reports exit in that
        /// case.
        /// </summary>
        protected virtual bool ExitCondition() {
            WaitHandle[] waitHandles = new WaitHandle[2];
            waitHandles[0] = startEvent; waitHandles[1] = exitEvent;
            return WaitHandle.WaitAny(waitHandles)==1 || exitEvent.WaitOne(0, true); 
        }
        /// <summary>
        /// The thread is started lazily on the first call (AsyncChecker passes startImmediately
        /// false), then one pass is signaled.
        /// </summary>
        public virtual void DoWork() {
            if(isDisposing) return;
            if(!WorkingThread.IsAlive) WorkingThread.Start();
            startEvent.Set();
        }		
        public virtual void TerminateWork() {
            if(IsWorking) workingThread.Abort();
        }
        /// <summary>
        /// OnCallBack runs here only when DoBackgroundWorkCore returns normally. The returned
        /// result is not used by DoBackgroundWork.
        /// </summary>
        protected virtual object DoInternalBackgroundWork() {
            if(isDisposing) return null;
            isWorking = true;
            object result = DoBackgroundWorkCore();
            OnCallBack();
            return result;
        }
        protected internal virtual void OnCallBack() {
            isWorking = false;
            RaiseOnCallBack();
        }
        protected internal virtual void RaiseOnCallBack() {
            // Once disposal has begun, no callback is raised into a checker being torn down.
            if(isDisposing || callBack == null) return;
            callBack(this, null);
        }
        protected virtual void DoBackgroundWork() {
            if(isDisposing) return;
            // An exception from a pass is swallowed, but the pass still ends (IsWorking cleared,
            // callback raised) so the loop keeps serving later DoWork calls; the loop ends only
            // through ExitCondition.
            while(true) {
                try {
                    if(ExitCondition()) return;
                    DoInternalBackgroundWork();
                } catch { if(isWorking) OnCallBack(); }
            }
        }
        /// <summary>
        /// The exit event is set before joining, so a worker blocked in ExitCondition wakes and
        /// returns. An unstarted thread is not joined because Join throws on it. The events are
        /// closed only after the join, so the worker never waits on a closed handle.
        /// </summary>
        public void Dispose() {
            if(isDisposing) return;
            isDisposing = true;
            exitEvent.Set();
            if((workingThread.ThreadState & ThreadState.Unstarted) == 0)
                workingThread.Join();
            startEvent.Close();
            exitEvent.Close();
        }
        #endregion
        #region abstract method
        protected abstract object DoBackgroundWorkCore();
        #endregion
    }
    #endregion
}
namespace DevExpress.XtraSpellChecker.Native {
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using DevExpress.XtraSpellChecker.Texts;
    using DevExpress.XtraSpellChecker.Rules;
    using DevExpress.XtraSpellChecker.Parser;
    using System.Threading;

    #region AsyncChecker
    /// <summary>
    /// ErrorList and the word cache are filled on the worker thread under ErrorList.SyncRoot.
    /// Readers that lock the same SyncRoot see a consistent list.
    /// </summary>
    public class AsyncChecker : ThreadHelperBase {
        #region Fields
        private ArrayList errorList = new ArrayList();
        private ErrorByWordCache errorByWordCache = new ErrorByWordCache();
        private DevExpress.XtraSpellChecker.SpellChecker spellChecker = null;
        private AsyncSearchStrategy searchStrategy = null;
        private string text = string.Empty;
        private CheckAsYouTypeManager manager = null;
        #endregion
        public AsyncChecker(GetThreadResultCallBack callBack, SpellChecker spellChecker, CheckAsYouTypeManager manager) : base(callBack, false) {
            this.spellChecker = spellChecker;
            this.manager = manager;
        }
        /// <summary>
        /// base.Dispose joins the worker first, so the strategy is disposed only after any running
        /// pass ends.
        /// </summary>
        public void Dispose() {
            base.Dispose();
            DisposeSearchStrategy();
            spellChecker = null;
            manager = null;
        }
        protected virtual void DisposeSearchStrategy() {
            if(searchStrategy != null) {
                SearchStrategy.ActiveErrorChanged -= new ActiveErrorChangedEventHandler(OnActiveErrorChanged);
                SearchStrategy.Dispose();
                searchStrategy = null;
            }
        }
        #region Properties
        protected virtual AsyncSearchStrategy SearchStrategy { get { return searchStrategy; } }
        protected virtual CheckAsYouTypeManager Manager { get { return manager; } }
        public ArrayList ErrorList { get { return errorList; } }
        public string Text { get { return text; } set { text = value; } }
        protected virtual ErrorByWordCache ErrorByWordCache { get { return errorByWordCache; } }
        #endregion
        #region Methods
        public override void DoWork() {
            base.DoWork();
        }
        protected virtual AsyncSearchStrategy CreateSearchStrategy() {
            return new AsyncSearchStrategy(spellChecker, null);
        }
        /// <summary>
        /// Runs on the worker thread, so the strategy is created and subscribed there before the
        /// loop starts.
        /// </summary>
        protected override void DoBackgroundWork() {
            searchStrategy = CreateSearchStrategy();
            SearchStrategy.ActiveErrorChanged += new ActiveErrorChangedEventHandler(OnActiveErrorChanged);
            ClearErrorList();
            base.DoBackgroundWork();
        }
        protected virtual string ExtractText() {
            return string.Empty;
        }
        protected virtual void ClearErrorList() {
            lock(ErrorList.SyncRoot) {
                ErrorList.Clear();
            }
        }
        protected void OnActiveErrorChanged(object sender, ActiveErrorChangedEventArgs e) {
            lock(ErrorList.SyncRoot) {
                // Only not-in-dictionary errors enter the word cache, which GetErrorByWord reads
                // back. ErrorList receives every reported error.
                if(e.Error is NotInDictionaryWordError) this.ErrorByWordCache.Add(e.Error);
                this.ErrorList.Add(e.Error);
            }
        }
        /// <summary>
        /// Each pass checks the current Text from the start. ErrorList is cleared first, so it
        /// holds only this pass's errors, while the word cache keeps entries from earlier passes.
        /// </summary>
        protected override object DoBackgroundWorkCore() {
            SearchStrategy.Text = Text;
            ClearErrorList();
            lock(this) {
                // Remove followed by Add copies each manager entry, so an existing key takes the
                // manager's value instead of being added twice.
                foreach(KeyValuePair<string, string> pair in Manager.ChangeAllList) {
                    SearchStrategy.ChangeAllList.Remove(pair.Key);
                    SearchStrategy.ChangeAllList.Add(pair.Key, pair.Value);
                }
            }
            SearchStrategy.Check();
            return null;
        }
        public SpellCheckErrorBase GetErrorByWord(string word) {
            return this.ErrorByWordCache[word];
        }
        #endregion
    }
    #endregion
}
