/*
 * Carries a changing value's previous and new states, untyped, to handlers.
 */
using System;

namespace calmeZo.Utilities.EventArguments
{ public class ValueChangingEventArgs : EventArgs
  { public object PreviousValue { get; }
    public object NewValue { get; }
  }
}
