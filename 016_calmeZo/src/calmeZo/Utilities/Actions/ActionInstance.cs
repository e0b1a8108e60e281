using System;
namespace calmeZo.Utilities.Actions
{
    /// <summary>
    /// Holds a delegate and one argument so the call can run later through IInvokeAction. The
    /// argument is fixed at construction and can't be replaced afterwards.
    /// </summary>
    public class ActionInstance<T> : IInvokeAction
    {
        readonly Action<T> action;
        readonly T input;

        public ActionInstance(Action<T> action, T input)
        {
            // Rejected here so a missing delegate fails where the instance is built, not later in
            // Invoke when the caller is no longer known.
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action = action;
            this.input = input;
        }

        /// <summary>
        /// Runs the stored delegate with the stored argument. It can run any number of times,
        /// always with the same value, and any exception from the delegate reaches the caller.
        /// </summary>
        public void Invoke()
        {
            action(input);
        }
    }

    /// <summary>
    /// Two-argument form of the same pattern. Arguments are passed in the order they were given to
    /// the constructor.
    /// </summary>
    public class ActionInstance<T1, T2> : IInvokeAction
    {
        readonly Action<T1, T2> action2;
        readonly T1 firstArgument;
        readonly T2 secondArgument;

        public ActionInstance(Action<T1, T2> action, T1 input1, T2 input2)
        {
            // A null delegate is refused up front. Null arguments are allowed and are passed
            // through unchanged.
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action2 = action;
            this.firstArgument = input1;
            this.secondArgument = input2;
        }

        public void Invoke()
        {
            // Argument order matches the constructor: input1 first, then input2.
            action2(firstArgument, secondArgument);
        }
    }

    /// <summary>
    /// Three-argument form. Each argument is stored in its own readonly field, so the values passed
    /// to the delegate are fixed for the life of the instance.
    /// </summary>
    public class ActionInstance<T1, T2, T3> : IInvokeAction
    {
        readonly Action<T1, T2, T3> action3;
        readonly T1 firstArgument2;
        readonly T2 secondArgument2;
        readonly T3 thirdArgument;

        public ActionInstance(Action<T1, T2, T3> action, T1 input1, T2 input2, T3 input3)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action3 = action;
            this.firstArgument2 = input1;
            this.secondArgument2 = input2;
            this.thirdArgument = input3;
        }

        public void Invoke()
        {
            action3(firstArgument2, secondArgument2, thirdArgument);
        }
    }

    /// <summary>
    /// Four-argument form. The fields keep the constructor's order.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4> action4;
        readonly T1 firstArgument3;
        readonly T2 secondArgument3;
        readonly T3 thirdArgument2;
        readonly T4 fourthArgument;

        public ActionInstance(Action<T1, T2, T3, T4> action, T1 input1, T2 input2, T3 input3, T4 input4)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action4 = action;
            this.firstArgument3 = input1;
            this.secondArgument3 = input2;
            this.thirdArgument2 = input3;
            this.fourthArgument = input4;
        }

        public void Invoke()
        {
            action4(firstArgument3, secondArgument3, thirdArgument2, fourthArgument);
        }
    }

    /// <summary>
    /// Five-argument form of the deferred call.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5> action5;
        readonly T1 firstArgument4;
        readonly T2 secondArgument4;
        readonly T3 thirdArgument3;
        readonly T4 fourthArgument2;
        readonly T5 fifthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action5 = action;
            this.firstArgument4 = input1;
            this.secondArgument4 = input2;
            this.thirdArgument3 = input3;
            this.fourthArgument2 = input4;
            this.fifthArgument = input5;
        }

        public void Invoke()
        {
            action5(firstArgument4, secondArgument4, thirdArgument3, fourthArgument2, fifthArgument);
        }
    }

    /// <summary>
    /// Six-argument form of the deferred call.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6> action6;
        readonly T1 firstArgument5;
        readonly T2 secondArgument5;
        readonly T3 thirdArgument4;
        readonly T4 fourthArgument3;
        readonly T5 fifthArgument2;
        readonly T6 sixthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action6 = action;
            this.firstArgument5 = input1;
            this.secondArgument5 = input2;
            this.thirdArgument4 = input3;
            this.fourthArgument3 = input4;
            this.fifthArgument2 = input5;
            this.sixthArgument = input6;
        }

        public void Invoke()
        {
            action6(firstArgument5, secondArgument5, thirdArgument4, fourthArgument3, fifthArgument2, sixthArgument);
        }
    }

    /// <summary>
    /// Seven-argument form of the deferred call.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6, T7> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6, T7> action7;
        readonly T1 firstArgument6;
        readonly T2 secondArgument6;
        readonly T3 thirdArgument5;
        readonly T4 fourthArgument4;
        readonly T5 fifthArgument3;
        readonly T6 sixthArgument2;
        readonly T7 seventhArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6, T7> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6, T7 input7)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action7 = action;
            this.firstArgument6 = input1;
            this.secondArgument6 = input2;
            this.thirdArgument5 = input3;
            this.fourthArgument4 = input4;
            this.fifthArgument3 = input5;
            this.sixthArgument2 = input6;
            this.seventhArgument = input7;
        }

        public void Invoke()
        {
            action7(firstArgument6, secondArgument6, thirdArgument5, fourthArgument4, fifthArgument3, sixthArgument2, seventhArgument);
        }
    }

    /// <summary>
    /// Eight-argument form of the deferred call.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6, T7, T8> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6, T7, T8> action8;
        readonly T1 firstArgument7;
        readonly T2 secondArgument7;
        readonly T3 thirdArgument6;
        readonly T4 fourthArgument5;
        readonly T5 fifthArgument4;
        readonly T6 sixthArgument3;
        readonly T7 seventhArgument2;
        readonly T8 eighthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6, T7, T8> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6, T7 input7, T8 input8)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action8 = action;
            this.firstArgument7 = input1;
            this.secondArgument7 = input2;
            this.thirdArgument6 = input3;
            this.fourthArgument5 = input4;
            this.fifthArgument4 = input5;
            this.sixthArgument3 = input6;
            this.seventhArgument2 = input7;
            this.eighthArgument = input8;
        }

        public void Invoke()
        {
            action8(firstArgument7, secondArgument7, thirdArgument6, fourthArgument5, fifthArgument4, sixthArgument3, seventhArgument2, eighthArgument);
        }
    }

    /// <summary>
    /// Nine-argument form, the largest arity here. Any call with more arguments has to be wrapped
    /// some other way, for example in a closure with one of these forms.
    /// </summary>
    public class ActionInstance<T1, T2, T3, T4, T5, T6, T7, T8, T9> : IInvokeAction
    {
        readonly Action<T1, T2, T3, T4, T5, T6, T7, T8, T9> action9;
        readonly T1 firstArgument8;
        readonly T2 secondArgument8;
        readonly T3 thirdArgument7;
        readonly T4 fourthArgument6;
        readonly T5 fifthArgument5;
        readonly T6 sixthArgument4;
        readonly T7 seventhArgument3;
        readonly T8 eighthArgument2;
        readonly T9 ninthArgument;

        public ActionInstance(Action<T1, T2, T3, T4, T5, T6, T7, T8, T9> action, T1 input1, T2 input2, T3 input3, T4 input4, T5 input5, T6 input6, T7 input7, T8 input8, T9 input9)
        {
            if (action is null)
            {
                throw new ArgumentNullException(nameof(action));
            }

            this.action9 = action;
            this.firstArgument8 = input1;
            this.secondArgument8 = input2;
            this.thirdArgument7 = input3;
            this.fourthArgument6 = input4;
            this.fifthArgument5 = input5;
            this.sixthArgument4 = input6;
            this.seventhArgument3 = input7;
            this.eighthArgument2 = input8;
            this.ninthArgument = input9;
        }

        public void Invoke()
        {
            // The fields must be passed in the same order as input1 to input9. Because the field
            // names are numbered differently, reordering them here would silently swap arguments.
            action9(firstArgument8, secondArgument8, thirdArgument7, fourthArgument6, fifthArgument5, sixthArgument4, seventhArgument3, eighthArgument2, ninthArgument);
        }
    }
}
