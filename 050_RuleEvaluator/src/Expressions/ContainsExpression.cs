namespace RuleEvaluator.Expressions
{
    using System;
    using System.Data;
    using System.Linq;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// This class represents a simple ContainsExpression
    /// </summary>
    public class ContainsExpression : BaseExpression
    {
        /// <summary>
        /// This Ctor constructs an Expression from value and key
        /// </summary>
        public ContainsExpression(ConditionKey key, object value)
        {
            this.m_value = value;
            this.m_key = key;
            // Only string is listed as an allowed value type, matching the cast to string below.
            this.m_allowedTypes.AddRange(new Type[] { typeof(string) });
        }

        /// <summary>
        /// This method Evaluates if the object in the context has the desired   
        /// contains a string value
        /// </summary>
        public override bool Evaluate(IContext<ConditionKey> context)
        {
            bool result = false;
            string paramValue = context.GetValue(m_key) as string;
            // A missing or non-string context value, or a null pattern, counts as no match rather
            // than an error.
            if (paramValue != null && m_value != null )
            {
                // Both sides are lowered with the current culture, so the match ignores case. An
                // empty value always matches.
                result = paramValue.ToLower().Contains(((string)this.m_value).ToLower());
            }
            
            return result;
        }

        public override double ComplexityScore()
        {
            return Constants.SCORE_CONTAINS;
        }
    }
}
