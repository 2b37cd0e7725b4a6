/*
 * Flashes a toolbar button by toggling its Enabled flag six times, 200 ms apart, on a background
 * thread, so the button ends as it began. A static flag lets only one flash run at a time across
 * all instances: the constructor sets it and starts the thread, and the thread clears it when
 * done.
 */
using System.Threading;
using System.Windows.Forms;

namespace QuariVo {
    class Blink {
        private ToolBarButton _button;

        private bool _state;
        /// <summary>
        /// Each read flips the stored value and returns the new one, so reading has a side effect;
        /// starting from true the six reads give false, true, false, true, false, true.
        /// </summary>
        private bool state {
            get {
                bool r;
                if (_state) {
                    r = false;
                }
                else {
                    r = true;
                }
                _state = r;
                return r;
            }
        }

        private static bool _running;

        private void BlinkThread() {
            try {
                for (int i = 0; i < 6; i++) {
                    bool enabled = state;
                    ToolBar bar = _button.Parent;
                    // Enabled must be changed on the thread that owns the toolbar, so the change
                    // is marshalled there when the caller is on another thread.
                    if (bar != null && bar.InvokeRequired) {
                        bar.Invoke(new MethodInvoker(delegate { _button.Enabled = enabled; }));
                    }
                    else {
                        _button.Enabled = enabled;
                    }
                    Thread.Sleep(200);
                }
            }
            finally {
                // Cleared in finally so a failed flash does not block every later one.
                _running = false;
            }
        }
        public Blink(ToolBarButton b) {
            // While another flash runs, this instance gets no button and starts no thread.
            if (_running) {
                return;
            }
            _running = true;
            _button = b;
            _state = b.Enabled;
            Thread thr = new Thread(new ThreadStart(BlinkThread));
            thr.Priority = ThreadPriority.BelowNormal;
            thr.Start();
        }
    }
}
