using System;
using SCA_Lib;

namespace SpellCheckSCA_API
{
    /// <summary>
    /// Stateless; every method forwards to the SCA_API instance passed in, and a null instance
    /// throws NullReferenceException.
    /// </summary>
    public class SpellCheckScaApi
    {
        /// <summary>
        /// Returns a new instance on every call.
        /// </summary>
        public SCA_Lib.SCA_API CreateScaapi()
        {
            SCA_Lib.SCA_API scaApi = new SCA_Lib.SCA_API();
            return scaApi;
        }

        public void Initilize(SCA_Lib.SCA_API sacapi)
        {
            sacapi.SCA_Initilize();
        }

        public void Release(SCA_Lib.SCA_API sacapi)
        {
            sacapi.SCA_Release();
        }

        public void ShutDownProcess(SCA_Lib.SCA_API sacapi)
        {
            sacapi.SCA_ShutDownProcess();
        }

        public void MessageComplete(SCA_Lib.SCA_API sacapi, bool showMsg)
        {
            sacapi.SCA_MessageComplete(showMsg);
        }

        public bool IsBusy(SCA_Lib.SCA_API sacapi)
        {
            return sacapi.SCA_IsBusy();
        }

        public void SpellCheck(SCA_Lib.SCA_API sacapi, long hwnd, bool waitFlag)
        {
            // On a 32-bit process, casting a long outside the Int32 range to IntPtr throws
            // OverflowException, so the handle must fit the process's pointer size.
            sacapi.SCA_SpellCheck((IntPtr)hwnd, waitFlag);
        }

        public void StartProcess(SCA_Lib.SCA_API sacapi)
        {
            sacapi.SCA_StartProcess();
        }
    }
}
