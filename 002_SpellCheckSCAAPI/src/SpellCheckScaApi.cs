/*
 * Exposes a Core object's SCA_ operations as instance methods that take the Core as an argument.
 * CreateScaapi builds a new Core, and each other method makes exactly one matching call on it.
 */
using System;
using Spellcheck;

namespace SpellCheckSCA_API
{
    /// <summary>
    /// Stateless; every method forwards to the Core instance passed in, and a null instance
    /// throws NullReferenceException.
    /// </summary>
    public class SpellCheckScaApi
    {
        /// <summary>
        /// Each call returns a separate new Core, which the caller keeps and passes to the other
        /// methods.
        /// </summary>
        public Core CreateScaapi()
        {
            return new Core();
        }

        public void Initilize(Core sacapi)
        {
            sacapi.SCA_Initilize();
        }

        public void Release(Core sacapi)
        {
            sacapi.SCA_Release();
        }

        public void ShutDownProcess(Core sacapi)
        {
            sacapi.SCA_ShutDownProcess();
        }

        public void MessageComplete(Core sacapi, bool showMsg)
        {
            sacapi.SCA_MessageComplete(showMsg);
        }

        public bool IsBusy(Core sacapi)
        {
            return sacapi.SCA_IsBusy();
        }

        public void SpellCheck(Core sacapi, long hwnd, bool waitFlag)
        {
            // The long window handle becomes an IntPtr; in a 32-bit process a value outside the
            // Int32 range throws OverflowException.
            sacapi.SCA_SpellCheck((IntPtr)hwnd, waitFlag);
        }

        public void StartProcess(Core sacapi)
        {
            sacapi.SCA_StartProcess();
        }
    }
}
