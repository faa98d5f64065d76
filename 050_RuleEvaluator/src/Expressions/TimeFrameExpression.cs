namespace RuleEvaluator.Expressions
{
    using System;
    using System.Collections.Generic;

    using global::RuleEvaluator.Builder.ExpressionBuilders;
    using global::RuleEvaluator.Data;

    /// <summary>
    /// This class represents an expression which evaluates a TimeFrame
    /// </summary>
    public class TimeFrameExpression : BaseExpression
    {
        public delegate bool CheckTimeFrameDelegate(TimeFrameDB row, DateTime time);

        private CheckTimeFrameDelegate _checkTimeFrameDelegate;

        /// <summary>
        /// This Ctor contructs an Expression from value and key
        /// </summary>
        public TimeFrameExpression(ConditionKey key, object value, CheckTimeFrameDelegate evaluator)
        {
            m_value = value;
            m_key = key;
            _checkTimeFrameDelegate = evaluator;
            // value.GetType() throws when value is null, so a time-frame expression needs a value.
            m_type = value.GetType();
            m_allowedTypes.AddRange(new Type[] { typeof(TimeFrameDB)});
        }

        /// <summary>
        /// This method evaluates if the event happens inside the desired TimeFrame
        /// </summary>
        /// <param name="context">Rule's context</param>
        /// <returns></returns>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            DateTime time = DateTime.MinValue;
            object val = context.GetValue(this.m_key);
            // The context value is parsed from its string form with current-culture rules. A
            // missing or unparsable time evaluates false.
            if (val == null || !DateTime.TryParse(val.ToString(), out time)) {
                return false;
            }

            // The parsed time is passed to the delegate as is. A delegate that expects UTC
            // receives whatever Kind TryParse produced.
            return _checkTimeFrameDelegate((this.m_value as TimeFrameDB), time);
        }

        public override double ComplexityScore()
        {
            return Constants.SCORE_TIMEFRAME;
        }
    }
}
