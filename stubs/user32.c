/* Stand-in for the two Windows user32 functions that the Self Test stop path calls, built as
   libuser32.so beside the exe. There is no Windows message queue or cursor clip here: a message
   posted to a thread goes nowhere (0, as Windows returns for a thread without a message queue),
   and freeing the cursor succeeds at once. */
int PostThreadMessageA(int thread, int msg, int wparam, int lparam) { return 0; }
int ClipCursor(const void *rect) { return 1; }
