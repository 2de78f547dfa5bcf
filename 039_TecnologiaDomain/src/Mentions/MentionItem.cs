/*
 * One mention entry: a key, a description, and a free-form dictionary of extra attributes.
 */
using System.Collections.Generic;

namespace Tecnologia.Domain.Mentions
{
    public class MentionItem
    {
        public string Key { get; set; }

        public string Description { get; set; }

        public Dictionary<string, object> Attributes { get; set; }
    }
}
