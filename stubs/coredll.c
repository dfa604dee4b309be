/* Stand-in for the Pocket PC's coredll.dll: the two cursor calls that Cursor.vb makes. The desktop
   shows its own pointer, so a handle is the cursor id itself and SetCursor only keeps the last one. */
static int current_cursor;

int LoadCursor(int instance, int cursor_id)
{
    return cursor_id;
}

int SetCursor(int cursor_handle)
{
    int previous = current_cursor;
    current_cursor = cursor_handle;
    return previous;
}
