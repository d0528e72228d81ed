using System;
using System.Runtime.InteropServices;
using System.Threading;
using System.Threading.Tasks;

namespace Syvafen.Fenix.Security.COM
{
    /// <summary>
    /// Helper that blocks the calling thread while pumping window messages.
    /// Use ONLY when the caller is on an STA thread.
    /// </summary>
    internal static class MessagePumpHelper
    {
        /// <summary>
        /// Win32 message APIs used to drain the calling thread's queue while waiting.
        /// </summary>
        [DllImport("user32.dll")]
        private static extern bool PeekMessage(out MSG lpMsg, IntPtr hWnd, uint wMsgFilterMin, uint wMsgFilterMax, uint wRemoveMsg);

        [DllImport("user32.dll")]
        private static extern bool TranslateMessage([In] ref MSG lpMsg);

        [DllImport("user32.dll")]
        private static extern IntPtr DispatchMessage([In] ref MSG lpMsg);

        /// <summary>
        /// Layout must match the native MSG structure field for field, since PeekMessage writes
        /// into it directly.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        private struct MSG
        {
            public IntPtr hwnd;
            public uint message;
            public IntPtr wParam;
            public IntPtr lParam;
            public uint time;
            public System.Drawing.Point pt;
        }

        /// <summary>
        /// Removes each message from the queue as it is read, so it is dispatched exactly once.
        /// </summary>
        private const uint PM_REMOVE = 0x0001;

        /// <summary>
        /// Replaces <c>Task.Result</c> for STA threads.
        /// Polls the task's completion state while dispatching window messages.
        /// </summary>
        internal static T WaitWithMessagePump<T>(this Task<T> task, int sleepMs = 50)
        {
            // Polling loop: with the default 50 ms sleep, the queue is drained about 20 times a
            // second until the task finishes.
            while (!task.IsCompleted)
            {
                PumpOnce();
                Thread.Sleep(sleepMs);
            }
            // GetResult rethrows the original exception rather than an AggregateException, as
            // Task.Result would.
            return task.GetAwaiter().GetResult();
        }

        internal static void WaitWithMessagePump(this Task task, int sleepMs = 50)
        {
            while (!task.IsCompleted)
            {
                PumpOnce();
                Thread.Sleep(sleepMs);
            }
            // Also surfaces a task's failure or cancellation to the COM caller as the original
            // exception.
            task.GetAwaiter().GetResult();
        }

        private static void PumpOnce()
        {
            // A null window handle with filters 0,0 takes every message for this thread, until the
            // queue is empty.
            while (PeekMessage(out var msg, IntPtr.Zero, 0, 0, PM_REMOVE))
            {
                TranslateMessage(ref msg);
                DispatchMessage(ref msg);
            }
        }
    }
}
