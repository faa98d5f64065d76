using System;
using RuleEvaluator.Data;
using RuleEvaluator.Expressions;

namespace RuleEvaluator.Conditions
{
    /// <summary>
    /// Condition class, represents a Condition
    /// </summary>
    public class Condition
    {
        private int m_id;
        public int Id { get { return m_id; } } 
        private string m_name;
        public string Name { get { return m_name; } }
        private string m_desc;
        public string Description { get { return m_desc; } }
        private IExpression m_expression;
        public IExpression Expression { get { return m_expression; } }

        private Condition() { }

        /// <summary>
        /// This Ctor is used to initialize a Condition derived from a ConditionDB row.
        /// </summary>
        public Condition(ConditionDB cond, IExpression expression)
        {
            // The id comes from the row's Number. Zero is accepted and only negative ids are
            // rejected.
            int id = cond.Number;
            if (id < 0 || expression == null)
            {
                throw new Exception("[Condition:ctor] - Can not build Condition with a negative id or null expression");
            }

            this.m_id = id;
            this.m_name = cond.Name;
            this.m_desc = cond.Description;
            this.m_expression = expression;
        }

        /// <summary>
        /// This method evaluates if the condition holds given the flattened Event and 
        /// Incident objects located as members of RuleEvaluator
        /// </summary>
        public bool Evaluate(Context context)
        {
            // The expression is evaluated as given. This method does not call PreProcess on it.
            return Expression.Evaluate(context);
        }
    }
}
