/*
 * Binds a delegate to fixed argument values so that it can run later through a parameterless
 * Invoke, which lets callers hold calls with different parameter types behind the one
 * IInvokeAction type. Nine classes cover delegates of one to nine parameters and differ only in
 * how many values they store. Each constructor throws ArgumentNullException for a null delegate
 * and keeps the delegate and its arguments in readonly fields. Invoke passes the stored values
 * back in constructor order. Invoke may be called any number of times and reuses the same values
 * on every call.
 */
using System;
namespace calmeZo.Utilities.Actions
{
    /// <summary>
    /// This is the single-argument form. The input is captured at construction. For a value type,
    /// later changes to the caller's variable are not seen. For a reference type, the same object
    /// is passed, so changes made to that object before Invoke are visible to the delegate.
    /// </summary>
    public class ActionInstance<T> : IInvokeAction
    {
        readonly Action<T> action;
        /// <summary>
        /// This may be null or default, because only the delegate is checked.
        /// </summary>
        readonly T input;

        public ActionInstance(Action<T> action, T input)
        {
            // Checking here means a missing delegate is reported where the binding is created
            // rather than later, when Invoke runs far from that point.
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.input = input;
        }

        public void Invoke()
        {
            // Any exception thrown by the delegate passes straight out of Invoke to its caller,
            // since nothing here catches it.
            action(input);
        }
    }

    /// <summary>
    /// This is the two-argument form and follows the same rules: the delegate must not be null, and
    /// the arguments are stored without checks.
    /// </summary>
    public class ActionInstance<T1, T2> : IInvokeAction
    {
        readonly Action<T1, T2> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;

        /// <summary>
        /// input1 goes to firstArgument and input2 to secondArgument, and Invoke relies on that
        /// pairing. If T1 and T2 are the same type, swapped assignments would still compile but
        /// would silently swap the values the delegate receives.
        /// </summary>
        public ActionInstance(Action<T1, T2> action, T1 input1, T2 input2)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
        }

        public void Invoke()
        {
            // Each call reruns the delegate with the same stored pair. For example, a delegate
            // bound with 2 and 3 receives (2, 3) on the first Invoke and again on every later one.
            action(firstArgument, secondArgument);
        }
    }

    /// <summary>
    /// This is the three-argument form, built exactly like the smaller ones. The classes share no
    /// code, so a change to one has to be repeated in each of the nine.
    /// </summary>
    public class ActionInstance<T1, T2, T3> : IInvokeAction
    {
        readonly Action<T1, T2, T3> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;

        /// <summary>
        /// The delegate check comes before any field is set, so a failed construction leaves no
        /// half-built object in use.
        /// </summary>
        public ActionInstance(Action<T1, T2, T3> action, T1 input1, T2 input2, T3 input3)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
        }

        public void Invoke()
        {
            action(firstArgument, secondArgument, thirdArgument);
        }
    }

    /// <summary>
    /// This is the four-argument form. Its fields are readonly, so a bound call cannot be
    /// retargeted or given new values after construction.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;
        readonly T4 fourthArgument;

        public ActionInstance(Action<T1, T2, T3, T4> action, T1 input1, T2 input2, T3 input3, T4 input4)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
            this.fourthArgument = input4;
        }

        public void Invoke()
        {
            action(firstArgument, secondArgument, thirdArgument, fourthArgument);
        }
    }

    /// <summary>
    /// This is the five-argument form, with the same storage and ordering rules as the smaller
    /// classes.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;
        readonly T4 fourthArgument;
        readonly T5 fifthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
            this.fourthArgument = input4;
            this.fifthArgument = input5;
        }

        public void Invoke()
        {
            action(firstArgument, secondArgument, thirdArgument, fourthArgument, fifthArgument);
        }
    }

    /// <summary>
    /// This is the six-argument form. Its constructor parameters map one-to-one, by position, onto
    /// the six readonly fields.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;
        readonly T4 fourthArgument;
        readonly T5 fifthArgument;
        readonly T6 sixthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
            this.fourthArgument = input4;
            this.fifthArgument = input5;
            this.sixthArgument = input6;
        }

        public void Invoke()
        {
            action(firstArgument, secondArgument, thirdArgument, fourthArgument, fifthArgument, sixthArgument);
        }
    }

    /// <summary>
    /// This is the seven-argument form, and it behaves like the others.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6, T7> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6, T7> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;
        readonly T4 fourthArgument;
        readonly T5 fifthArgument;
        readonly T6 sixthArgument;
        readonly T7 seventhArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6, T7> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6, T7 input7)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
            this.fourthArgument = input4;
            this.fifthArgument = input5;
            this.sixthArgument = input6;
            this.seventhArgument = input7;
        }

        public void Invoke()
        {
            action(firstArgument, secondArgument, thirdArgument, fourthArgument, fifthArgument, sixthArgument, seventhArgument);
        }
    }

    /// <summary>
    /// This is the eight-argument form. As with every class here, the delegate's own parameter
    /// types fix what T1 to T8 must be at construction.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6, T7, T8> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6, T7, T8> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;
        readonly T4 fourthArgument;
        readonly T5 fifthArgument;
        readonly T6 sixthArgument;
        readonly T7 seventhArgument;
        readonly T8 eighthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6, T7, T8> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6, T7 input7, T8 input8)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
            this.fourthArgument = input4;
            this.fifthArgument = input5;
            this.sixthArgument = input6;
            this.seventhArgument = input7;
            this.eighthArgument = input8;
        }

        public void Invoke()
        {
            action(firstArgument, secondArgument, thirdArgument, fourthArgument, fifthArgument, sixthArgument, seventhArgument, eighthArgument);
        }
    }

    /// <summary>
    /// This is the nine-argument form and the largest arity defined in this file. A delegate with
    /// more parameters has no matching class here.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6, T7, T8, T9> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6, T7, T8, T9> action;
        readonly T1 firstArgument;
        readonly T2 secondArgument;
        readonly T3 thirdArgument;
        readonly T4 fourthArgument;
        readonly T5 fifthArgument;
        readonly T6 sixthArgument;
        readonly T7 seventhArgument;
        readonly T8 eighthArgument;
        readonly T9 ninthArgument;

        /// <summary>
        /// Only the delegate is validated, so input1 to input9 are stored as given, including null
        /// or default values.
        /// </summary>
        public ActionInstance(Action<T1, T2, T3, T4, T5, T6, T7, T8, T9> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6, T7 input7, T8 input8, T9 input9)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
            this.thirdArgument = input3;
            this.fourthArgument = input4;
            this.fifthArgument = input5;
            this.sixthArgument = input6;
            this.seventhArgument = input7;
            this.eighthArgument = input8;
            this.ninthArgument = input9;
        }

        public void Invoke()
        {
            // The fields must be passed in the same order as input1 to input9.
            action(firstArgument, secondArgument, thirdArgument, fourthArgument, fifthArgument, sixthArgument, seventhArgument, eighthArgument, ninthArgument);
        }
    }
}
