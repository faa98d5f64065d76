namespace RuleEvaluator.Expressions
{
    using System;
    using System.Collections.Generic;

    using global::RuleEvaluator.Builder.ExpressionBuilders;

    /// <summary>
    /// Base of the simple expressions: a key read from the context and the value it is compared to.
    /// </summary>
    public abstract class BaseExpression : IExpression
    {
        protected ConditionKey m_key;
        protected object m_value;
        protected Type m_type;
        /// <summary>The value types this expression accepts; empty accepts any.</summary>
        protected List<Type> m_allowedTypes = new List<Type>();

        public abstract bool Evaluate(IContext<ConditionKey> context);

        public abstract double ComplexityScore();

        public virtual void PreProcess()
        {
            if (m_value == null)
                return;
            if (m_type == null)
                m_type = m_value.GetType();
            if (m_allowedTypes.Count > 0 && !m_allowedTypes.Contains(m_type))
                throw new Exception("[" + GetType().Name + ":PreProcess] - Value type " + m_type.Name + " is not allowed");
        }
    }
}
