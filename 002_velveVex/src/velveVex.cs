/*
 * Turns the Begin/End socket receive and connect calls into Tasks via TaskCompletionSource. Each
 * method stores the socket as the source's state and passes the source as the Begin call's state.
 * The callback then recovers both, calls the matching End method, and completes the task with its
 * result or exception.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;

namespace velveVex
{
    public static class velveVex
    {
        public static Task<int> ReceiveAsync(this Socket socket, byte[] buffer, int offset,
                                             int size, SocketFlags socketFlags)
        {
            // Keeping the socket in the task's AsyncState lets the callback reach it without
            // capturing variables.
            var asyncResult = new TaskCompletionSource<int>(socket);

            // Start the asynchronous operation.
            socket.BeginReceive(buffer, offset, size, socketFlags, iar =>
            {
                var task = (TaskCompletionSource<int>)iar.AsyncState;
                var s = (Socket)task.Task.AsyncState;
                try
                {
                    // EndReceive yields the byte count; zero means the remote side closed.
                    task.TrySetResult(s.EndReceive(iar));
                }
                catch (Exception exc)
                {
                    task.TrySetException(exc);
                }
            }, asyncResult);

            return asyncResult.Task;
        }

        public static Task<object> ConnectAsync(this Socket socket, IPEndPoint endPoint)
        {
            var asyncResult = new TaskCompletionSource<object>(socket);

            // Start the asynchronous operation.
            socket.BeginConnect(endPoint, iar =>
            {
                var task = (TaskCompletionSource<object>)iar.AsyncState;
                var s = (Socket)task.Task.AsyncState;
                try
                {
                    s.EndConnect(iar);
                    // Connect produces no value, so null completes the Task<object>.
                    task.TrySetResult(null);
                }
                catch (Exception exc)
                {
                    task.TrySetException(exc);
                }
            }, asyncResult);

            return asyncResult.Task;
        }
    }
}
