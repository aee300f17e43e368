using System;
using System.Collections.Generic;
using System.Threading;

namespace ElriNor
{
    /// <summary>
    /// Multithreaded Queued processing. Any class type.
    /// </summary>
    /// <typeparam name="T">Class of object stored in the multithreaded queue.</typeparam>
    public class MultiThreadedQueue<T> : IDisposable
        where T : class
    {
        /// <summary>
        /// Worker Thread Pool.
        /// </summary>
        private readonly List<Thread> _workers;

        /// <summary>
        /// Thread-Safety locks.
        /// </summary>
        private readonly Object _locker = new Object();

        /// <summary>
        /// Queue of pending objects.
        /// </summary>
        private readonly Queue<T> _taskQueue = new Queue<T>();

        /// <summary>
        /// Function to execute when a object is dequeued.
        /// </summary>
        private readonly Action<T> _dequeueAction;

        /// <summary>
        /// Initializes a new instance of the <see cref="MultiThreadedQueue{T}"/> class.
        /// </summary>
        /// <param name="workerCount">Number of workers to use.</param>
        /// <param name="dequeueAction">Function to execute when a object is dequeued.</param>
        public MultiThreadedQueue(int workerCount, Action<T> dequeueAction)
        {
            // Every dequeued item is passed to this action on one of the worker threads.
            this._dequeueAction = dequeueAction;

            _workers = new List<Thread>(workerCount);

            // Create and start a separate thread for each worker
            for (int i = 0; i < workerCount; i++)
            {
                // The workers are background threads, so they do not keep the process alive if
                // Dispose is never called.
                Thread worker = new Thread(Consume)
                {
                    IsBackground = true,
                    Name = string.Format("SuperQueue worker {0}", i)
                };

                _workers.Add(worker);

                // Each worker blocks in Consume until an item is queued.
                worker.Start();
            }
        }

        /// <summary>
        /// Gets number of objects waiting to be executed.
        /// </summary>
        /// <returns>Count of elements in the queue.</returns>
        public int Count
        {
            get
            {
                lock (_locker)
                {
                    return this._taskQueue.Count;
                }
            }
        }

        /// <summary>
        /// Copy a list of objects currently in the queue -- thread safe.
        /// </summary>
        /// <param name="list">List to copy to.</param>
        public void CopyTo(IList<T> list)
        {
            lock (_locker)
            {
                foreach (T item in this._taskQueue)
                {
                    // The snapshot is taken under the lock, so the list holds the items as they
                    // were at one moment.
                    list.Add(item);
                }
            }
        }

        /// <summary>
        /// Adds a new object to the queue.
        /// </summary>
        /// <param name="task">Task to queue.</param>
        public void EnqueueTask(T task)
        {
            lock (_locker)
            {
                _taskQueue.Enqueue(task);
                // PulseAll wakes every waiting worker. Those that find the queue empty again go
                // back to waiting.
                Monitor.PulseAll(_locker);
            }
        }

        /// <summary>
        /// Clear all queued objects waiting for execution.
        /// </summary>
        public void Clear()
        {
            lock (_locker)
            {
                this._taskQueue.Clear();
            }
        }

        /// <summary>
        /// Thread Consumer.
        /// </summary>
        private void Consume()
        {
            while (true)
            {
                T task;
                lock (_locker)
                {
                    // The loop re-tests the count after waking, because another worker may already
                    // have taken the item.
                    while (_taskQueue.Count == 0)
                    {
                        Monitor.Wait(_locker);
                    }

                    task = this._taskQueue.Dequeue();
                }

                // Null is the stop signal, which is why T is constrained to class. Each null stops
                // exactly one worker.
                if (task == null)
                {
                    return;    // THIS signals our exit
                }

                // The action runs outside the lock so workers run in parallel. Exceptions from it
                // are not caught here.
                this._dequeueAction.Invoke(task);
            }
        }

        /// <summary>
        /// Shuts down the worker threads.
        /// </summary>
        public void Dispose()
        {
            // One null is queued per worker, behind any pending items, so those items still run
            // first. Join blocks the caller until every worker has exited.
            this._workers.ForEach(thread => EnqueueTask(null));
            this._workers.ForEach(thread => thread.Join());
        }
    }
}
