// Stand-in for the LORVAVEX framework's BackgroundTask (LORVAVEX.EVRERA.BackgroundTask and
// LORVAVEX.PROCNASA.BackgroundTask): RunMethod starts the work on its thread; the work reports its steps with
// RaiseGralCallBack, which raises GralCallBack with a CLS_BackgroundResponse on the thread that created the
// callback (the form's) when it has a synchronization context, else on the worker. The PROCNASA classes
// derive from the EVRERA ones, and the response raised is always the PROCNASA one, so either type serves.
using System;
using System.Data;
using System.Threading;

namespace LORVAVEX.EVRERA.BackgroundTask
{
    public delegate void GralCallBackEventHandler(object sender, PROCNASA.BackgroundTask.CLS_BackgroundResponse e);

    public class CLS_BackgroundCallBack
    {
        private readonly SynchronizationContext Context = SynchronizationContext.Current;

        public event GralCallBackEventHandler GralCallBack;

        public void RunMethod(Thread thread)
        {
            thread.IsBackground = true;
            thread.Start();
        }

        public void RaiseGralCallBack(string StepCustom, string MssgGral = "", string MssgDet = "", string MssgError = "", DataTable TableValue = null, object Obj = null, bool BoolValue = false, int IntValue = 0)
        {
            var e = new PROCNASA.BackgroundTask.CLS_BackgroundResponse { StepCustom = StepCustom, MssgGral = MssgGral, MssgDet = MssgDet, MssgError = MssgError, TableValue = TableValue, Obj = Obj, BoolValue = BoolValue, IntValue = IntValue };
            if (Context == null) GralCallBack?.Invoke(this, e);
            else Context.Send(_ => GralCallBack?.Invoke(this, e), null);
        }
    }

    public class CLS_BackgroundResponse : EventArgs
    {
        public CLS_BackgroundResponse Response => this;
        public string StepCustom { get; set; }
        public string MssgGral { get; set; }
        public string MssgDet { get; set; }
        public string MssgError { get; set; }
        public DataTable TableValue { get; set; }
        public object Obj { get; set; }
        public bool BoolValue { get; set; }
        public int IntValue { get; set; }
    }
}

namespace LORVAVEX.PROCNASA.BackgroundTask
{
    public class CLS_BackgroundCallBack : EVRERA.BackgroundTask.CLS_BackgroundCallBack { }

    public class CLS_BackgroundResponse : EVRERA.BackgroundTask.CLS_BackgroundResponse { }
}
